' Prints the current Outlook mail item in one of three ways: in full, trimmed, or limited to its
' first pages. It also tracks how much paper and ink that saves. A print request enters at
' PrintSingleMessage, either directly or through PrintOnArrival and PrintOnSend. It then goes to
' AnalyseAndPrepareEmail, which builds the oMailMessage wrapper and uses CalculateSavings to
' measure the full and trimmed text in hidden Word documents. After that it takes the dialog path
' or the quick print path. Most state is held in shared module fields such as olMail,
' oMailMessage, wdApp, the full-length Word document and the savings counters, so the steps must
' run in that order. ReadCompanySettingsFromRegistry and ImplementCompanySettings fold registry
' policy into My.Settings, which the rest of the code reads.
Imports CyviTia.AddinUtils
Imports System
Imports System.Linq
Imports System.Collections.Generic
Imports System.Collections
Imports System.IO
Imports System.Text
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports Microsoft.Office.Interop.Excel
Imports AddinExpress.MSO
Imports CyviTia.AddinExpress2013.x86
Imports System.Globalization
Imports System.Threading
Imports System.Runtime.InteropServices
Imports CyviTia.AddinUtils.Info
Imports CyviTia.AddinUtils.RegManager
Imports CyviTia.AddinUtils.File
Imports CyviTia.AddinUtils.Mail
Imports CyviTia.AddinUtils.Printer
Imports System.Windows.Forms
Imports System.Drawing.Printing

Partial Module Module1


#Region "Enumerations"
    ''' <summary>
    ''' Explicit numbering keeps each purpose's integer value fixed, so a stored or transmitted
    ''' number still maps to the same member if members are added or reordered.
    ''' </summary>
    Friend Enum EmailPurpose
        ReportProblem = 1
        SuggestImprovement = 2
        Praise = 3
        SendSchoolDataToColleague = 4
        RecommendToContact = 5
        RequestPP1Licence = 6
        SendDomainName = 7
        SendTestData = 8
        Feedback = 9
        NotifyEvaluation = 10

    End Enum

    ''' <summary>
    ''' Choices for the keyboard print shortcut, numbered from zero: Outlook's own print, the print
    ''' dialog, or quick print.
    ''' </summary>
    Friend Enum KeyBoardShortCutP
        OutlookStandardPrint = 0
        PrintPage1Dialogue = 1
        PrintPage1QuickPrint = 2
    End Enum
#End Region

#Region "Constants"

    Friend Const strHtmlHeaderDefault As String = "<!DOCTYPE HTML PUBLIC ""-//W3C//DTD HTML 3.2//EN"">  <HTML>  <HEAD>    <META NAME=""Generator"" CONTENT=""MS Exchange Server version 08.01.0240.003"">  <TITLE></TITLE>  </HEAD>"
    ''' <summary>
    ''' Ceiling for the evaluation counter in IfNotLicencedIncrementEvaluationCounter: the counter
    ''' stops increasing once it is above this value.
    ''' </summary>
    Friend Const intME As Integer = 20

#End Region

#Region "Public Variables"
    ''' <summary>
    ''' Hidden Word instance used to measure and print. PrintDoc quits it and sets it to Nothing, so
    ''' callers check for Nothing and recreate it through PrepareWordDocumentIfNeeded before use.
    ''' </summary>
    Friend wdApp As Word.Application

    Friend wrdEditor As Object
    ''' <summary>
    ''' Word copy of the full email built by CalculateSavings. It stays open when
    ''' CloseCompleteEmailDoc is False so PrintSelectedPages can print pages from it, and
    ''' PrintSingleMessage closes it in its Finally block.
    ''' </summary>
    Friend wrdDocCompleteEmail As Word.Document
    ''' <summary>
    ''' Word copy of the trimmed email, which CalculateSavings opens and closes within a single
    ''' call.
    ''' </summary>
    Friend wrdDocTrimmedEmail As Word.Document
    Friend exApp As Excel.Application
    ''' <summary>
    ''' The mail item that almost every method here reads or changes. PrintOnArrival and PrintOnSend
    ''' replace it with the incoming or outgoing item before printing.
    ''' </summary>
    Friend WithEvents olMail As Outlook.MailItem
    Friend olUntoucheMail As Outlook.MailItem
    Friend frmPJ1 As PrintDialogueRadForm
    Friend EmailIDs As ArrayList
    Friend dsDiscardPoints As DiscardPoints
    Friend PrintRecordsWebService As PP1WebService.PP1Service
    Friend oLicence As CyviTia.clsLicence

    Friend oPrinterSettings As Printing.PrinterSettings

    Friend strAttachmentDetails As String
    Friend strWindowsDefaultPrinter As String
    Friend strWordFilePath As String
    Friend strMessageBodyBackup As String
    Friend strInternetExplorerPreviousHeader As String
    Friend strInternetExplorerPreviousFooter As String
    Friend strInternetExplorerPreviousFont As String
    Friend SupportWebAddress = "https://support.example/"
    Friend strShortendMessage As String
    Friend strDoctoredOriginalMessage As String
    Friend strKeyboardShortcutActionOutlook As String
    Friend strKeyboardShortcutPActionPP1 As String
    Friend strKeyboardShortcutPActionPP1Quick As String
    Friend strTelerikThemeName As String

    Friend SelectedEmailPurpose As EmailPurpose

    Friend intPagesInEmail As Integer
    Friend intPagesAfterTrimming As Integer
    Friend intSheetsNeeded As Integer
    Friend intSheetsNeededToPrintTrimmedEmail As Integer
    Friend intSheetsPrinted As Integer
    ''' <summary>
    ''' The savings counters below are written by CalculateSavings and SetNumbersForPrintRecords and
    ''' reset by ZeroVariablesForTrackingSavings before each single-message print.
    ''' </summary>
    Friend intRecordsSentToWeb As Integer

    Friend intCharactersInEmail As Integer
    Friend intCharactersOnPage1 As Integer
    Friend intCharactersAfterTrimming As Integer
    Friend intCharactersPrinted As Integer
    Friend intDiscardPoint As Integer

    ''' <summary>
    ''' Counts print jobs started since the add-in loaded; only LogPrintJobNumber increments it, and
    ''' only for arrival and send prints.
    ''' </summary>
    Friend intPrintJobsStartedThisSession As Integer

    Friend PaperSaved As Double
    Friend InkSaved As Double
    Friend InkSavedPrintingPage1 As Double

    ''' <summary>
    ''' True while CalculateSavings or PrintSelectedPages is running.
    ''' </summary>
    Friend blnCalculatingStatsInProgress As Boolean
    Friend blnEmailsHasAttachements As Boolean
    ''' <summary>
    ''' When True, the real mail item must not be changed: trimming and measuring work on a copy,
    ''' and ApplyTrimmedVersionIfInInbox does nothing. PrintOnArrival and PrintOnSend force it True
    ''' and restore the old value afterwards.
    ''' </summary>
    Friend folderIsReadOnly As Boolean
    Friend blnInboxHasBeenVisited As Boolean
    Friend blnInspectorHasFocus As Boolean
    Friend blnInterceptedPrintCommand As Boolean
    Friend blnMessageIsHTMLFormat As Boolean
    Friend blnMessageStartFound As Boolean
    Friend blnMultiplePrintInProgress As Boolean
    Friend blnNotAnOlMailItem As Boolean
    Friend blnPrintAttachments As Boolean
    Friend blnPrintingOnSendWithoutHeaders As Boolean
    Friend blnPrintingOnArrival As Boolean
    Friend blnPrintingDocAttachment As Boolean '*** We try using word to open an attachment if possible so as to open or print without the need for the attachment to the saved to the user's desktop
    Friend blnPrintRecordsWebCallInProgress As Boolean
    ''' <summary>
    ''' Set False at the start of PrintMultipleCopies and True only after the print call returns;
    ''' PrintSingleMessage uses it to decide whether to count an evaluation use.
    ''' </summary>
    Friend blnPrintSucceeded As Boolean
    Friend blnStandardPrintAlreadyCalled As Boolean '*** This is a way of checking whether the native print function has been called from PJ1.
    Friend blnTextDiscardedFromOlMail As Boolean     '*** True if the mailItem has been shortened
    Friend blnUsePP1ForBuiltInControls As Boolean
    Friend blnUserCancelledPrintDialog As Boolean
    Friend blnRequireUserToConfirmChangeOfPrinterFromDefault As Boolean
    Friend blnRequireUserToConfirmChangeOfPrinterBackToDefault As Boolean
    Friend blnRestartNeeded As Boolean
    ''' <summary>
    ''' Set for the whole of PrintOnSend. While it is True, CalculateSavings returns at once, and a
    ''' second send triggers a warning instead of a print.
    ''' </summary>
    Friend blnPrintOnSendInProgress As Boolean
    Friend blnCurrentFolderIsSentItems As Boolean
    ''' <summary>
    ''' Copied from blnCurrentFolderIsSentItems at the start of PrintSingleMessage and cleared at
    ''' its end; while True, CondidtionsForPrintOnSendAreMet refuses to print.
    ''' </summary>
    Friend blnUserPrintingFromSentItems As Boolean
    Friend blnPrintingOnSend As Boolean

    Friend MessagesList As ArrayList

    ''' <summary>
    ''' Win32 functions used by RunShellExecute to open or print a file through its shell
    ''' association.
    ''' </summary>
    Private Declare Function GetDesktopWindow Lib "user32" () As Long
    Private Declare Function ShellExecute Lib "shell32.dll" _
                    Alias "ShellExecuteA" ( _
                   ByVal hwnd As Long, _
                   ByVal lpOperation As String, _
                   ByVal lpFile As String, _
                   ByVal lpParameters As String, _
                   ByVal lpDirectory As String, _
                   ByVal nShowCmd As Long) As Long

#End Region


#Region "Registry Values"
    Friend regKeyNameRequireUserToConfirmChangeOfPrinterFromDefault As String = "RequireUserToConfirmChangeOfPrinterFromDefault"
    Friend regKeyNameRequireUserToConfirmChangeOfPrinterBackToDefault As String = "RequireUserToConfirmChangeOfPrinterBackToDefault"
    ''' <summary>
    ''' Also used by ReadCompanySettingsFromRegistry as the name of the registry value that decides
    ''' whether printing selected pages is offered.
    ''' </summary>
    Friend regKeyNameAllowPrintPages As String = "AllowPrintPages"
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Builds oMailMessage for olMail and fills every measurement the print paths need. The full
    ''' email is measured before trimming, and the trimmed one after it. The full Word document is
    ''' left open (CloseCompleteEmailDoc False) because PrintSelectedPages prints from it later.
    ''' </summary>
    Friend Sub AnalyseAndPrepareEmail()
        Log.NewMethod("AnalyseAndPrepareEmail")
        Try
            ' These flags are set on every call, so each message is analysed with appended
            ' messages off and embedded images shown, whatever an earlier caller left.
            PfTOptions.ProcessAppendedMessages = False

            PfTOptions.ShowEmbeddedImages = True
            oMailMessage = New clsMailMessage(olMail, My.Settings.PrintPP1FooterOnTruncatedEmails, My.Settings.CustomizedFooter, folderIsReadOnly)
            ListAttachmentDetails()

            ' The full-length measurement also feeds the page-count print option, so it runs if
            ' either setting is on.
            If My.Settings.CalculateSavings = True Or My.Settings.PrintPagesOptionAvailable = True Then
                CalculateSavings(olMail, AfterTrimming:=False, CloseCompleteEmailDoc:=False)
            End If

            oMailMessage.TrimMessageForPrintJust1()

            ' Lets Outlook and Word process pending messages after trimming, before the trimmed
            ' body is copied through the inspector.
            System.Windows.Forms.Application.DoEvents()
            ' A read-only folder means trimming was applied to a dummy copy, so that copy is
            ' measured; otherwise the trimmed original is measured.
            If My.Settings.CalculateSavings = True Then
                If folderIsReadOnly Then
                    CalculateSavings(oMailMessage.DummyMailItem, AfterTrimming:=True, CloseCompleteEmailDoc:=False)
                Else
                    CalculateSavings(oMailMessage.OriginalMailItem, AfterTrimming:=True, CloseCompleteEmailDoc:=False)
                End If

            End If
        Catch ex As Exception
            ErrorHandler.Handle(ex)
        End Try
        Log.EndMethod()
    End Sub

    ''' <summary>
    ''' Starts from the current read-only flag and forces it True in two cases: the item has no
    ''' EntryID, so only a copy can be used, or trimmed printing is the default, so the original
    ''' must not be changed.
    ''' </summary>
    Private Function TreatFolderAsReadOnly() As Boolean

        Dim RdOnly As Boolean = folderIsReadOnly

        If String.IsNullOrEmpty(olMail.EntryID) Then
            '*** If the message item has been deleted then we can only have a copy
            RdOnly = True
        End If

        If My.Settings.PrintPagesOnByDefault = True Then
            '*** Printing the trimmed version is the default action, so if we are operating on the orginal message in the Inbox we need to make a copy to avoid making changes 
            RdOnly = True
        End If

        Return RdOnly
    End Function

    ''' <summary>
    ''' Deletes image files with .png, .jpg or .gif extensions from the add-in's data folder. The
    ''' extension check ignores letter case. One Try covers the whole loop, so the first failed
    ''' delete stops the rest and logs that file's path.
    ''' </summary>
    Private Sub ClearSavedImages()
        Dim dirI As New DirectoryInfo(AppDataFolderPath)
        Dim fic As FileInfo()
        Dim fic1 As FileInfo
        fic = dirI.GetFiles()
        Dim strOtherFilePath As String = String.Empty
        Try
            For Each fic1 In fic
                If fic1.Extension.ToLower = ".png" Or fic1.Extension.ToLower = ".jpg" Or fic1.Extension.ToLower = ".gif" Then
                    If fic1.Exists Then
                        strOtherFilePath = fic1.FullName
                        fic1.Delete()
                    End If
                End If
            Next
        Catch ex As Exception
            Log.Error(ex, , "File path: " & strOtherFilePath)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the trimmed body into the real mail item, but only when the folder is writable, the
    ''' item has an EntryID, and either the caller forces it or trimmed printing is not already the
    ''' default. Plain and HTML bodies are replaced; any other body format is left unchanged.
    ''' </summary>
    Private Sub ApplyTrimmedVersionIfInInbox(ByVal ignorePrintPagesOnByDefault As Boolean)

        If folderIsReadOnly = False Then
            If Not String.IsNullOrEmpty(olMail.EntryID) Then
                If ignorePrintPagesOnByDefault Or (My.Settings.PrintPagesOnByDefault = False) Then
                    Select Case olMail.BodyFormat
                        Case Outlook.OlBodyFormat.olFormatPlain
                            olMail.Body = oMailMessage.JustOneMessagePlainText
                        Case Outlook.OlBodyFormat.olFormatHTML
                            'moved back down to here as producing an HTML body for an HTML format message does not seem to cause the format to reset to Plain text
                            olMail.HTMLBody = oMailMessage.JustOneMessageHTML
                    End Select

                    System.Windows.Forms.Application.DoEvents()
                    Log.EndMethod()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Measures an email by rebuilding it in a new hidden Word document. With AfterTrimming False
    ''' it records the full email's pages, sheets, characters and first-page characters. With
    ''' AfterTrimming True it measures the trimmed email and derives PaperSaved and InkSaved from
    ''' the earlier full-length figures, so the False call must come first.
    ''' </summary>
    Public Sub CalculateSavings(ByVal olM As Outlook.MailItem, ByVal AfterTrimming As Boolean, ByVal CloseCompleteEmailDoc As Boolean)
        ' Print-on-send skips all measurement and exits here, before the method is logged.
        If blnPrintOnSendInProgress Then Exit Sub
        Dim strTask As String
        Dim FinallyClose As Boolean
        Log.NewMethod("CalculateSavings")
        strTask = "Starting"
        If My.Settings.CalculateSavings Or My.Settings.PrintPagesOptionAvailable Then
            ' Word document statistics are used only on Outlook version 12 and above; older
            ' versions get no measurement.
            If OutlookMajorVersion < 12 Then
                Exit Sub
            End If

            blnCalculatingStatsInProgress = True
            'Includes header information only if needed for trimmed message
            Select Case AfterTrimming
                Case False
                    Try
                        If wdApp Is Nothing Then
                            strTask = "Prepare Word Document"
                            PrepareWordDocumentIfNeeded()
                        End If

                        strTask = "wrdDocCompleteEmail = wdApp.Documents.Add"
                        Try
                            wrdDocCompleteEmail = wdApp.Documents.Add
                        Catch ex As Exception
                            ' A Word instance that has gone away reports an RPC error; in that
                            ' case a new instance is created and the document is added once more,
                            ' without a further retry.
                            If ex.Message.Contains("The RPC server is unavailable") Then
                                PrepareWordDocumentIfNeeded()
                                wrdDocCompleteEmail = wdApp.Documents.Add
                            Else
                                ErrorHandler.Handle(ex, "after PRC is unavailable")
                            End If
                        End Try

                        strTask = "EditDocumentToMimicCurrentEmail"
                        EditDocumentToMimicCurrentEmail(wrdDocCompleteEmail, olM, True)

                        strTask = "calculating intPagesInEmail"
                        ' The second argument makes Word include footnotes and endnotes in the
                        ' page count.
                        intPagesInEmail = wrdDocCompleteEmail.ComputeStatistics(WdStatistic.wdStatisticPages, True)

                        ' Until pages are printed, the figures recorded for printing assume the
                        ' whole email is printed.
                        intSheetsNeeded = SheetsNeeded(intPagesInEmail)
                        intSheetsPrinted = intSheetsNeeded
                        intCharactersInEmail = wrdDocCompleteEmail.ComputeStatistics(WdStatistic.wdStatisticCharacters, True)

                        intCharactersPrinted = intCharactersInEmail

                        If intPagesInEmail > 1 Then
                            strTask = "getting wdPage2Start range"
                            ' GoTo page 2 returns a range at the start of page 2, so 0 to its End
                            ' covers page 1.
                            Dim wdPage2Start As Word.Range = wrdDocCompleteEmail.GoTo(What:=WdGoToItem.wdGoToPage, Count:=2)
                            Dim wdPage1 As Word.Range = wrdDocCompleteEmail.Range(Start:=0, End:=wdPage2Start.End)
                            strTask = "calculating intCharactersOnPage1"
                            intCharactersOnPage1 = wdPage1.ComputeStatistics(WdStatistic.wdStatisticCharacters)

                            ' When Word reports no characters on page 1, the page average is used
                            ' instead: 9000 characters over 3 pages gives 3000.
                            If intCharactersOnPage1 = 0 Then intCharactersOnPage1 = CInt(intCharactersInEmail / intPagesInEmail)
                            ' Fraction of characters not printed when printing only page 1.
                            ' Example: (9000 - 3000) / 9000 ≈ 0.67.
                            InkSavedPrintingPage1 = (intCharactersInEmail - intCharactersOnPage1) / intCharactersInEmail
                        Else
                            ' One page: page 1 holds every character and printing it saves no ink.
                            intCharactersOnPage1 = intCharactersInEmail
                            InkSavedPrintingPage1 = 0
                        End If
                        ' The Finally block also closes the document, so FinallyClose records that
                        ' it was already closed here and prevents a second close.
                        If CloseCompleteEmailDoc = True AndAlso wrdDocCompleteEmail IsNot Nothing Then
                            strTask = "wrdDocCompleteEmail.Close(SaveChanges:=False)"
                            wrdDocCompleteEmail.Close(SaveChanges:=False)
                            FinallyClose = True
                        End If
                    Catch ex As Exception
                        ErrorHandler.Handle(ex, strTask)
                    Finally
                        If CloseCompleteEmailDoc = True AndAlso wrdDocCompleteEmail IsNot Nothing Then
                            If Not FinallyClose Then
                                wrdDocCompleteEmail.Close(SaveChanges:=False)
                            End If
                        End If
                    End Try
                Case True
                    Try

                        If wdApp Is Nothing Then
                            strTask = "After Trimming: Prepare Word Document"
                            PrepareWordDocumentIfNeeded()

                        End If

                        strTask = "After Trimming: wrdDocTrimmedEmail = wdApp.Documents.Add"
                        wrdDocTrimmedEmail = wdApp.Documents.Add
                        strTask = "After Trimming: EditDocumentToMimicCurrentEmail"
                        EditDocumentToMimicCurrentEmail(wrdDocTrimmedEmail, olM, True)
                        strTask = "calculating intPagesAfterTrimming"
                        ' Unlike the full measurement, footnotes and endnotes are not counted
                        ' here.
                        intPagesAfterTrimming = wrdDocTrimmedEmail.ComputeStatistics(WdStatistic.wdStatisticPages, False)
                        intSheetsNeededToPrintTrimmedEmail = SheetsNeeded(intPagesAfterTrimming)
                        intSheetsPrinted = intSheetsNeededToPrintTrimmedEmail
                        ' Double division. Example: full email 3 sheets, trimmed 1 sheet gives
                        ' (3-1)/3 ≈ 0.67. If the full email measured 0 sheets, the result is NaN
                        ' rather than an error.
                        PaperSaved = (intSheetsNeeded - intSheetsNeededToPrintTrimmedEmail) / intSheetsNeeded
                        strTask = "calculating intCharactersAfterTrimming"
                        intCharactersAfterTrimming = wrdDocTrimmedEmail.ComputeStatistics(WdStatistic.wdStatisticCharacters, False)
                        intCharactersPrinted = intCharactersAfterTrimming
                        ' The guard keeps InkSaved from going negative when trimming added
                        ' characters (for example a footer), and avoids dividing when the full
                        ' email has no characters.
                        If intCharactersInEmail > intCharactersAfterTrimming Then
                            InkSaved = (intCharactersInEmail - intCharactersAfterTrimming) / intCharactersInEmail
                        Else
                            InkSaved = 0
                        End If

                        If wrdDocTrimmedEmail IsNot Nothing Then
                            strTask = "wrdDocTrimmedEmail.Close(SaveChanges:=False)"
                            wrdDocTrimmedEmail.Close(SaveChanges:=False)
                            FinallyClose = True
                        End If
                    Catch ex As Exception
                        ErrorHandler.Handle(ex, strTask)
                    Finally

                        If wrdDocTrimmedEmail IsNot Nothing And FinallyClose = False Then
                            wrdDocTrimmedEmail.Close(SaveChanges:=False)
                            Marshal.ReleaseComObject(wrdDocTrimmedEmail)

                        End If
                    End Try
            End Select
            Log.EndMethod()
            blnCalculatingStatsInProgress = False
        End If
    End Sub

    ''' <summary>
    ''' Converts a page count to sheets of paper. Single-sided printing uses one sheet per page.
    ''' Double-sided printing rounds half the pages up: 0 gives 0, 1 or 2 give 1, 5 gives
    ''' ((5-1)/2)+1 = 3, and 4 gives 2.
    ''' </summary>
    Public Function SheetsNeeded(ByVal pages As Integer) As Integer
        Select Case My.Settings.DoubleSidedPrinting
            Case True
                Select Case pages
                    Case 0
                        SheetsNeeded = 0
                    Case 1, 2
                        SheetsNeeded = 1
                    Case Else '*** 3 or more pages
                        If pages Mod 2 > 0 Then
                            SheetsNeeded = CInt(((pages - 1) / 2) + 1)
                        Else
                            SheetsNeeded = CInt(pages / 2)
                        End If
                End Select
            Case False
                SheetsNeeded = pages
        End Select
    End Function

    ''' <summary>
    ''' Builds a readable list of olMail's attachments in strAttachmentDetails. Each attachment has
    ''' its own Try, and the path name has a nested one, so one unreadable property neither stops
    ''' the list nor hides the other attachments. With no attachments the result is an empty string.
    ''' </summary>
    Friend Sub ListAttachmentDetails()
        Dim sbAttachmentList As New StringBuilder()
        Dim strAction As String = String.Empty
        Try
            If olMail.Attachments IsNot Nothing Then
                If olMail.Attachments.Count > 0 Then
                    Dim olAtt As Outlook.Attachment
                    ' Only ever set True here; this method does not clear it for messages without
                    ' attachments.
                    blnEmailsHasAttachements = True
                    sbAttachmentList.AppendLine("---Attachment list---")
                    sbAttachmentList.AppendLine("Format: " & olMail.BodyFormat.ToString)
                    For i As Integer = 1 To olMail.Attachments.Count

                        Try
                            strAction = "Getting attachment"
                            olAtt = olMail.Attachments.Item(i)
                            strAction = "Getting attachment number"
                            sbAttachmentList.AppendLine("Attachment " & i.ToString)
                            strAction = "Getting attachment display name"
                            sbAttachmentList.AppendLine("DisplayName: " & olAtt.DisplayName)
                            strAction = "Getting attachment file name"
                            sbAttachmentList.AppendLine("FileName: " & olAtt.FileName)

                            Try
                                strAction = "Getting attachment path name"
                                sbAttachmentList.AppendLine("PathName: " & olAtt.PathName)
                            Catch ex As Exception
                                sbAttachmentList.AppendLine("Getting path name caused error")
                            End Try
                            strAction = "Getting attachment type"
                            sbAttachmentList.AppendLine("Type: " & olAtt.Type.ToString)
                            strAction = "Getting attachment is embedded"
                            sbAttachmentList.AppendLine("Embedded: " & AttachmentIsEmbedded(olAtt).ToString)
                            sbAttachmentList.AppendLine()
                        Catch ex As Exception
                            Log.Error(ex, strAction)
                        End Try
                    Next

                End If
            End If
            strAttachmentDetails = sbAttachmentList.ToString

        Catch ex As Exception
            ErrorHandler.Handle(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the combo with the installed printer names, then shows the saved printer if there is
    ''' one, otherwise the current Windows default printer.
    ''' </summary>
    Public Sub SetupPrinterCombo(ByVal combo As System.Windows.Forms.ComboBox)
        Try
            AddPrinterNamesToComboDropDown(combo)

            If String.IsNullOrEmpty(My.Settings.SelectedPrinterName) Then
                combo.Text = CurrentWindowsDefaultPrinterName
            Else
                combo.Text = My.Settings.SelectedPrinterName
            End If

        Catch ex As Exception
            ErrorHandler.Handle(ex)
        End Try
    End Sub

    Private Sub AddPrinterNamesToComboDropDown(ByVal combo As System.Windows.Forms.ComboBox)

        If PrinterSettings.InstalledPrinters.Count > 0 Then
            Dim strPrinter As String
            For Each strPrinter In PrinterSettings.InstalledPrinters
                combo.Items.Add(strPrinter)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Entry point for printing one message. It first clears the savings counters, then analyses
    ''' and trims the email, then prints with or without the dialog. Trimming and Word documents are
    ''' cleaned up even when printing fails, and errors while closing the full-length document are
    ''' ignored.
    ''' </summary>
    Friend Sub PrintSingleMessage(ByVal ShowDialogue As Boolean)
        Log.BlankLine()

        Log.NewMethod("PrintSingleMessage")

        Log.Record("MailInfo: " & olMail.Subject & " from " & olMail.SenderName & " on " & olMail.SentOn.ToString)

        SetFlagToShowIfUserIsPrintingFromSentItemsFolder()
        ErrorHandler.MailItem = olMail


        ZeroVariablesForTrackingSavings()
        AnalyseAndPrepareEmail()

        Try
            Select Case ShowDialogue
                Case True
                    PrintWithDialogBox()

                Case False
                    PrintWithoutDialogBox()

            End Select

            ' An evaluation use is counted only when the email was actually trimmed and the print
            ' call finished.
            If oMailMessage.HasBeenTrimmed And blnPrintSucceeded Then
                IfNotLicencedIncrementEvaluationCounter()
            End If

        Catch ex As Exception
            ErrorHandler.Handle(ex)

        Finally

            oMailMessage.CleanUp()

            Try
                If wrdDocCompleteEmail IsNot Nothing Then
                    wrdDocCompleteEmail.Close(False)
                End If
            Catch ex As Exception
            End Try

            blnUserPrintingFromSentItems = False
            ErrorHandler.MailItem = Nothing
            Log.EndMethod()
        End Try
    End Sub

    Private Sub SetFlagToShowIfUserIsPrintingFromSentItemsFolder()
        If blnCurrentFolderIsSentItems Then
            blnUserPrintingFromSentItems = True
        Else
            blnUserPrintingFromSentItems = False
        End If

    End Sub

    ''' <summary>
    ''' Puts back the untrimmed body when a trimmed version was written into an unsaved item. Only
    ''' an item with an EntryID is saved afterwards, because items from read-only handling have
    ''' none.
    ''' </summary>
    Private Sub RestoreFullMessageIfNecessary()
        Try
            'Unless the original unsaved mailItem has been shortned and saved to disk we done't need to do anything (the display method resturns the original mailItem if no trimming was needed)
            If olMail.Saved = True Then Exit Sub
            If oMailMessage.HasBeenTrimmed Then

                Select Case olMail.BodyFormat
                    Case Outlook.OlBodyFormat.olFormatPlain
                        olMail.Body = oMailMessage.PlainTextBodyBackup
                    Case Outlook.OlBodyFormat.olFormatHTML
                        olMail.HTMLBody = oMailMessage.HtmlBodyBackup
                End Select

                '*** Don't do this in ReadOnlyFolder because olmail.entryID is not available 
                If Not String.IsNullOrEmpty(olMail.EntryID) Then
                    olMail.Save()
                End If
            End If

        Catch ex As Exception
            ErrorHandler.Handle(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Saves each attachment to disk in turn and hands the saved file to
    ''' PrintFilesUsingWindowsDefaults. One Try covers the loop, so a failure stops the remaining
    ''' attachments and the log names the last saved path.
    ''' </summary>
    Private Sub PrintAttachments(ByVal oMail As Outlook.MailItem)

        Log.NewMethod("PrintAttachments")
        Dim attFileName As String = String.Empty
        Dim attFilePath As String = String.Empty
        Dim att As Outlook.Attachment = Nothing
        Try

            For i As Integer = 1 To oMail.Attachments.Count
                att = oMail.Attachments.Item(i)
                attFileName = att.FileName
                attFilePath = SaveAttachment(att)
                Dim fic1 As New FileInfo(attFileName)
                PrintFilesUsingWindowsDefaults(attFilePath)
            Next
        Catch ex As Exception
            ErrorHandler.Handle(ex, , "Attachment - " & attFilePath)
        Finally
            If att IsNot Nothing Then
                Marshal.ReleaseComObject(att)
            End If
            Log.EndMethod()
        End Try
    End Sub

    ''' <summary>
    ''' Prints a Word file through the module's Word instance, opening it read-only. It then quits
    ''' that instance and sets wdApp to Nothing, so the next measurement or print must create a
    ''' fresh instance through PrepareWordDocumentIfNeeded.
    ''' </summary>
    Private Sub PrintDoc(ByVal FilePath As String)
        Dim objDoc As Word.Document = Nothing
        Try
            ' PrepareWordDocumentIfNeeded only creates Word when this flag or a Word-based option
            ' is on, so the flag has to be set before that call.
            blnPrintingDocAttachment = True  ' This should make sure that Word gets used if possible
            If wdApp Is Nothing Then
                PrepareWordDocumentIfNeeded()
            End If
            Try
                objDoc = wdApp.Documents.Open(FileName:=FilePath, [ReadOnly]:=1)
            Catch ex As Exception
                If ex.Message.Contains("The RPC server is unavailable") Then
                    PrepareWordDocumentIfNeeded()
                    objDoc = wdApp.Documents.Open(FileName:=FilePath, [ReadOnly]:=1)
                Else
                    ErrorHandler.Handle(ex, "after PRC is unavailable")
                End If
            End Try


            If objDoc IsNot Nothing Then
                Log.Record("About to print Word document " & FilePath)
                ' Background:=False makes PrintOut return only after the job has been spooled, so
                ' quitting Word right afterwards does not cut the print short.
                wdApp.PrintOut(Background:=False)

                objDoc.Close(SaveChanges:=False)
                objDoc = Nothing


            End If

            If wdApp IsNot Nothing Then
                wdApp.Quit(SaveChanges:=False)
                Marshal.ReleaseComObject(wdApp)

            End If
            wdApp = Nothing
        Catch ex As Exception
            ErrorHandler.Handle(ex)
        Finally
            If objDoc IsNot Nothing Then objDoc.Close(SaveChanges:=False)
            blnPrintingDocAttachment = False
        End Try
    End Sub


    ''' <summary>
    ''' Loads a PDF into a Syncfusion viewer control and sends its PrintDocument straight to the
    ''' printer. The print dialog is created but never shown, so the default printer settings of the
    ''' document are used.
    ''' </summary>
    Private Sub PrintPDF(ByVal FilePath As String)
        Log.NewMethod("PrintPDF")
        Try
            Using pdfDoc As Syncfusion.Windows.Forms.PdfViewer.PdfViewerControl = New Syncfusion.Windows.Forms.PdfViewer.PdfViewerControl
                pdfDoc.Load(FilePath)
                Using pdfPrintDialog As Windows.Forms.PrintDialog = New Windows.Forms.PrintDialog

                    pdfPrintDialog.AllowPrintToFile = True
                    pdfPrintDialog.Document = pdfDoc.PrintDocument
                    Log.Record("Print PDF document " & FilePath)
                    pdfPrintDialog.Document.Print()
                    pdfPrintDialog.Dispose()

                End Using
            End Using
        Catch ex As Exception
            ErrorHandler.Handle(ex, , FilePath)
        End Try
        Log.EndMethod()
    End Sub

    ''' <summary>
    ''' Opens the workbook in a new hidden Excel instance and prints it. The thread culture is
    ''' switched to Excel's user-interface language while the file is opened and printed, and
    ''' restored in Finally. The workbook and Excel are released even when printing fails.
    ''' </summary>
    Private Sub PrintExcelSheet(ByVal FilePath As String)
        Dim wbk As Excel.Workbook = Nothing
        Dim culOrig As CultureInfo
        Dim culNew As CultureInfo
        Try
            exApp = CreateObject("Excel.Application")
            exApp.Visible = False
            culOrig = Thread.CurrentThread.CurrentCulture
            culNew = New CultureInfo(exApp.LanguageSettings(Microsoft.Office.Core.MsoAppLanguageID.msoLanguageIDUI))
            Thread.CurrentThread.CurrentCulture = culNew
            wbk = exApp.Workbooks.Open(FilePath)
            Log.Record("Print Excel worksheet " & FilePath)
            wbk.PrintOut()
            wbk.Close(False)
        Catch ex As Exception
            ErrorHandler.Handle(ex)
        Finally
            If culOrig IsNot Nothing Then Thread.CurrentThread.CurrentCulture = culOrig
            If wbk IsNot Nothing Then
                Marshal.ReleaseComObject(wbk)
            End If
            If exApp IsNot Nothing Then
                exApp.Quit()
                Marshal.ReleaseComObject(exApp)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Prints through the file's shell association using the printto verb, passing the current
    ''' default printer name in quotes so names with spaces stay one argument. A failure to start
    ''' the process is shown to the user rather than logged.
    ''' </summary>
    Private Sub PrintOtherAttachment(ByVal FilePath As String)

        Dim siPrintTo As ProcessStartInfo = New ProcessStartInfo()
        siPrintTo.FileName = FilePath
        siPrintTo.WindowStyle = ProcessWindowStyle.Hidden
        siPrintTo.Verb = "printto"
        siPrintTo.Arguments = ControlChars.Quote & CurrentWindowsDefaultPrinterName & ControlChars.Quote
        siPrintTo.CreateNoWindow = True
        siPrintTo.UseShellExecute = True

        Try
            Log.Record("Print other attachment: " & FilePath)
            Process.Start(siPrintTo)

        Catch exProcess As Exception
            MessageBox.Show(exProcess.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes every file in the Temp subfolder of the add-in data folder, leaving the folder
    ''' itself; nothing happens if the folder does not exist.
    ''' </summary>
    Friend Sub DeleteAttachments()
        Dim dirI As DirectoryInfo
        Dim fleI As FileInfo
        Dim FilePath As String
        FilePath = AppDataFolderPath & "\Temp"

        If Directory.Exists(FilePath) Then
            dirI = New DirectoryInfo(FilePath)

            For Each fleI In dirI.GetFiles
                fleI.Delete()
            Next fleI
        End If
    End Sub

    ''' <summary>
    ''' Opens or prints a file through its shell association. If ShellExecute returns a value below
    ''' 32, which signals failure, the Windows Open With dialog is shown for the file instead.
    ''' </summary>
    Private Sub RunShellExecute(ByVal sTopic As String, ByVal sFile As String, ByVal sParams As String, ByVal sDirectory As String, ByVal nShowCmd As Long)
        Log.NewMethod("RunShellExecute")
        Dim lReturn As Long
        lReturn = ShellExecute(GetDesktopWindow, sTopic, sFile, sParams, sDirectory, nShowCmd)

        'If the method succeeds, the return value is greater than 32.
        If lReturn < 32 Then
            Shell("rundll32.exe shell32.dll,OpenAs_RunDLL " & sFile, AppWinStyle.NormalFocus)
        End If

        Log.EndMethod()
    End Sub

    ''' <summary>
    ''' Shows the print dialog and runs the print the user chose. Select Case True runs the first
    ''' option that is checked. Page printing uses the full-length Word document, full text prints
    ''' the untrimmed email, and any other choice prints the trimmed version. The printer is reset
    ''' and the form disposed on every path.
    ''' </summary>
    Public Sub PrintWithDialogBox()
        Log.NewMethod("PrintWithDialogBox")
        frmPJ1 = New PrintDialogueRadForm
        PassValuesToPrintDialgog(frmPJ1)

        Dim result As System.Windows.Forms.DialogResult

        Try

            With frmPJ1
                Log.BlankLine()
                Log.Record("Show PJ1 printer dialog")
                .ShowDialog()
                Log.BlankLine()
                result = .DialogResult

                If result = System.Windows.Forms.DialogResult.OK Then

                    ChangeToSelectedPrinterIfNecessary()

                    Select Case True

                        Case .optPrintPages.Checked
                            PrintSelectedPages(CInt(.NumberOfPagesToPrintUpDown.Value), CInt(.NumberOfCopiesUpDown.Value))

                        Case .optFullText.Checked
                            PrintMultipleCopies(CInt(.NumberOfCopiesUpDown.Value), True)

                        Case Else
                            If My.Settings.PrintPagesOnByDefault Then
                                ' Passing True writes the trimmed body into the item even though
                                ' trimmed printing is the default, since the user has picked a
                                ' trimmed print.
                                ApplyTrimmedVersionIfInInbox(True)
                            End If
                            PrintMultipleCopies(CInt(.NumberOfCopiesUpDown.Value), False)

                    End Select
                    If My.Settings.PrintAttachments Then
                        PrintAttachments(olMail)
                    End If
                Else
                    blnMultiplePrintInProgress = False
                    blnUserCancelledPrintDialog = True
                    oMailMessage.CleanUp()
                End If
                .Close()
            End With

        Catch ex As Exception
            ErrorHandler.Handle(ex)

        Finally
            ResetPrinter()
            frmPJ1.Dispose()

            Log.EndMethod()
            Log.WriteToFile()
        End Try
    End Sub

    ''' <summary>
    ''' Switches the Windows default printer only when the saved printer differs from the current
    ''' default. This assumes the print itself goes to whatever printer is the Windows default.
    ''' </summary>
    Private Sub ChangeToSelectedPrinterIfNecessary()
        If (CurrentWindowsDefaultPrinterName = My.Settings.SelectedPrinterName) Then
            Log.Record("Printing on " & CurrentWindowsDefaultPrinterName)
        Else
            ChangeToSelectedPrinter()
        End If
    End Sub

    ''' <summary>
    ''' Makes the saved printer the Windows default, asking first when confirmation is required. A
    ''' No answer leaves the default unchanged.
    ''' </summary>
    Private Sub ChangeToSelectedPrinter()
        If blnRequireUserToConfirmChangeOfPrinterFromDefault Then
            Dim sb As New StringBuilder
            sb.AppendLine("Change printer from " & PreviousWindowsDefaultPrinter)
            sb.AppendLine(String.Format("to {0}?", My.Settings.SelectedPrinterName))
            If MessageBox.Show(sb.ToString, "Change printer?", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                SetWindowsDefaultPrinter(My.Settings.SelectedPrinterName)
            End If
        Else
            SetWindowsDefaultPrinter(My.Settings.SelectedPrinterName)
        End If
    End Sub
    ''' <summary>
    ''' Runs only when the user may change printers. Without the confirmation setting it restores
    ''' the previous default every time. With the setting it asks, but only if the default was
    ''' actually changed.
    ''' </summary>
    Private Sub ResetPrinter()
        If UserAllowedToChangePrinter Then

            If blnRequireUserToConfirmChangeOfPrinterBackToDefault Then
                If CurrentWindowsDefaultPrinterName <> PreviousWindowsDefaultPrinter Then
                    If blnRequireUserToConfirmChangeOfPrinterBackToDefault Then
                        Dim sb As New StringBuilder
                        sb.AppendLine("Change printer back to " & PreviousWindowsDefaultPrinter & "?")
                        If MessageBox.Show(sb.ToString, "Change printer?", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                            ResetPrinterToPreviousWindowsDefault()
                        End If
                    Else
                        ResetPrinterToPreviousWindowsDefault()
                    End If
                End If
            Else
                ResetPrinterToPreviousWindowsDefault()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Quick print: one trimmed copy with no dialog. Any error is assumed to come from a missing
    ''' printer and shown as a generic message instead of going to the error handler.
    ''' </summary>
    Private Sub PrintWithoutDialogBox()

        Log.NewMethod("PrintWithoutDialogBox")
        Try

            ' On Outlook versions below 12, pending messages are processed before printing starts.
            If OutlookMajorVersion < 12 Then
                System.Windows.Forms.Application.DoEvents()
            End If

            If My.Settings.PrintPagesOnByDefault Then
                ApplyTrimmedVersionIfInInbox(True)
            End If

            PrintMultipleCopies(1, False)
        Catch ex As Exception   ' Exception to catch print frontPage is not set errors
            MsgBox("There was an error printing.  This may be because there is no active printer selected", vbOKOnly, "Printer error")
        Finally
            Log.EndMethod()
        End Try
    End Sub

    ''' <summary>
    ''' Copies the email details into the form before it is shown. From shows the on-behalf-of name
    ''' when it is set and the sender otherwise. TextDiscarded is only ever set to True here, and
    ''' PrintingAllowed is passed only when a licence object exists.
    ''' </summary>
    Private Sub PassValuesToPrintDialgog(ByRef frm As PrintDialogueRadForm)
        If olMail IsNot Nothing Then
            With frm
                Try
                    .PrintCommandIntercepted = blnInterceptedPrintCommand
                    If olMail.Subject IsNot Nothing Then
                        .Subject = olMail.Subject
                    End If
                    If olMail.SentOnBehalfOfName IsNot Nothing Then
                        If String.IsNullOrEmpty(olMail.SentOnBehalfOfName) Then
                            .From = olMail.SenderName
                        Else
                            .From = olMail.SentOnBehalfOfName
                        End If
                    End If

                    If oMailMessage IsNot Nothing Then
                        If oMailMessage.HasBeenTrimmed Then
                            .TextDiscarded = oMailMessage.HasBeenTrimmed
                        End If
                        If oLicence IsNot Nothing Then
                            .PrintingAllowed = oLicence.PrintingAllowed
                        End If
                    End If


                Catch ex As Exception
                    ErrorHandler.Handle(ex)
                End Try
            End With

        End If
    End Sub

    ''' <summary>
    ''' Prints the trimmed or the whole text through oMailMessage with the requested number of
    ''' copies. blnPrintSucceeded ends True only if that call returns without throwing.
    ''' </summary>
    Private Sub PrintMultipleCopies(ByVal intCopies As Integer, ByVal UserChoseToPrintWholeText As Boolean)
        Log.NewMethod("PrintMultipleCopies")
        Try
            blnPrintSucceeded = False
            If UserChoseToPrintWholeText Then
                Log.Record("Print whole text: " & olMail.Subject)
                oMailMessage.PrintWholeText(False, intCopies)
                blnPrintSucceeded = True


            Else
                If blnPrintingOnSendWithoutHeaders Then

                End If

                Log.Record("Print trimmed text: " & olMail.Subject)
                Log.Record("Print on " & CurrentWindowsDefaultPrinterName)
                oMailMessage.PrintJust1(False, intCopies)
                blnPrintSucceeded = True
            End If

        Catch ex As Exception
            ErrorHandler.Handle(ex)
        End Try
        Log.EndMethod()
    End Sub
    Friend Sub LogPrintJobNumber()
        intPrintJobsStartedThisSession += 1
        Log.Record("Print job " & intPrintJobsStartedThisSession.ToString)
    End Sub

    ''' <summary>
    ''' Quits any previous Word instance and creates a new hidden one. This happens only when the
    ''' company has not blocked Word and a Word-based feature is in use. Otherwise wdApp is left as
    ''' it was, which may be Nothing.
    ''' </summary>
    Friend Sub PrepareWordDocumentIfNeeded()
        Try
            If My.Settings.CompanyOptionBlockUseOfWord = False Then
                '3.2.x.x Only available if appliucation is not blocked and output options are available or word is needed to open attachments)
                If (My.Settings.PrintPagesOptionAvailable = True) Or My.Settings.CalculateSavings = True Or blnPrintingDocAttachment Or My.Settings.PrintPagesOnByDefault Then
                    strWordFilePath = AppDataFolderPath & "\gsTemp.doc"


                    ' Quitting is attempted even when no instance exists yet. The resulting error,
                    ' and any other error while closing, is ignored so that a fresh instance can
                    ' still be created.
                    Try
                        wdApp.Quit(SaveChanges:=False)
                        If wdApp IsNot Nothing Then
                            Marshal.ReleaseComObject(wdApp)
                        End If
                    Catch closeEx As Exception

                    End Try

                    wdApp = CreateObject("Word.Application")
                    wdApp.Visible = False
                End If
            End If
        Catch ex As Exception
            ErrorHandler.Handle(ex, " creating Word Application")
        End Try
    End Sub

    ''' <summary>
    ''' Prints pages 1 to intPages of the full-length document once per copy and updates the
    ''' print-record figures after each copy. It relies on wrdDocCompleteEmail still being open from
    ''' AnalyseAndPrepareEmail. A page or copy count of zero prints nothing.
    ''' </summary>
    Private Sub PrintSelectedPages(ByVal intPages As Integer, ByVal intCopies As Integer)

        If intPages = 0 Then Exit Sub
        If intCopies = 0 Then Exit Sub
        blnCalculatingStatsInProgress = True
        Try

            For i As Integer = 1 To intCopies
                Log.Record("PrintSelectedPages")
                wrdDocCompleteEmail.PrintOut(Range:=WdPrintOutRange.wdPrintRangeOfPages, Pages:=PageRangeString(intPages))
                SetNumbersForPrintRecords(intPages)
            Next



        Catch ex As Exception
            ErrorHandler.Handle(ex, , "intPages: " & intPages & " intCopies: " & intCopies)
        Finally
            blnCalculatingStatsInProgress = False
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds an email in a Word document in a fixed order. The body is copied to the clipboard
    ''' first. When IncludeHeadings is True, the heading paragraph and email headings are added
    ''' next. The body is then pasted at the end, so it follows them. Last, spacing and margins are
    ''' normalised.
    ''' </summary>
    Private Function EditDocumentToMimicCurrentEmail(ByVal p_Doc As Word.Document, ByVal p_olM As Outlook.MailItem, ByVal IncludeHeadings As Boolean) As Word.Document
        CopyDocWithHtmlBodyToClipboard(p_olM, p_Doc)
        If IncludeHeadings = True Then
            AddHeaderParagraphToMimicOutlookPrintStyle(p_Doc)
            AddEmailHeadings(p_Doc)
        End If
        PasteEmailFromClipboardToEndOfDocument(p_Doc)
        CheckParagraphFormatInWordDoc(p_Doc)
        SetWordDocMargins(p_Doc)

        Return p_Doc
    End Function

    ''' <summary>
    ''' Copies the whole body of the mail's inspector editor to the clipboard. The p_Doc parameter
    ''' is reassigned to that editor document, so the document the caller passed in is not copied
    ''' from.
    ''' </summary>
    Private Sub CopyDocWithHtmlBodyToClipboard(ByVal olM As Outlook.MailItem, ByVal p_Doc As Word.Document)

        Try

            wrdEditor = olM.GetInspector.WordEditor
            p_Doc = wrdEditor

            p_Doc.Range.Select()
            p_Doc.Range.Copy()


        Catch ex As Exception
            Log.Error(ex)

        Finally
            If wrdEditor IsNot Nothing Then
                Marshal.ReleaseComObject(wrdEditor)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Adds a bold 12-point paragraph holding the Outlook user name. It then selects that paragraph
    ''' so a single bottom border can be applied through wdApp.Selection. This only works when p_Doc
    ''' belongs to wdApp. The COM objects are released in Finally.
    ''' </summary>
    Private Sub AddHeaderParagraphToMimicOutlookPrintStyle(ByVal p_Doc As Word.Document)
        Dim wdPara As Word.Paragraph = Nothing
        Dim wdSel As Word.Selection = Nothing

        Try

            If p_Doc IsNot Nothing Then
                wdPara = p_Doc.Paragraphs.Add
                wdPara.Range.Text = OutlookUserName
                wdPara.Range.Font.Size = 12
                wdPara.Range.Font.Bold = True
                wdPara.Range.Select()
                wdSel = wdApp.Selection

                wdSel.ParagraphFormat.Borders(WdBorderType.wdBorderBottom).LineStyle = WdLineStyle.wdLineStyleSingle
                wdSel.ParagraphFormat.Borders(WdBorderType.wdBorderBottom).LineWidth = WdLineWidth.wdLineWidth450pt

                wdSel.InsertParagraphAfter()


            End If

        Catch ex As Exception
            Log.Error(ex)

        Finally

            If wdSel IsNot Nothing Then
                Marshal.ReleaseComObject(wdSel)
            End If

            If wdPara IsNot Nothing Then
                Marshal.ReleaseComObject(wdPara)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Counts the rows an email header table would need, starting from 6. CC and BCC add one row
    ''' each when present, a flag adds 3, and attachments and categories add 3 together or 2 each
    ''' alone. Example: CC present, no flag, attachments present, no categories gives 6+1+2 = 9.
    ''' </summary>
    Private Function RowsNeededForEmailHeaderTable() As Integer
        Dim RowCount As Integer = 6  'Heading,Date,Subject,From,To 
        Try
            If olMail.CC IsNot Nothing Then
                RowCount += 1
            End If
            If olMail.BCC IsNot Nothing Then
                RowCount += 1
            End If
            If olMail.FlagStatus <> Outlook.OlFlagStatus.olNoFlag Then
                RowCount += 3   'Flag status, Start Date, Due Date
            End If

            If olMail.Attachments IsNot Nothing And olMail.Categories <> String.Empty Then
                RowCount += 3 'Add Attachments and Categories and Bcc
            Else
                If olMail.Attachments IsNot Nothing Then
                    RowCount += 2 'Add Attachments only 
                End If
                If olMail.Categories <> String.Empty Then
                    RowCount += 2 'Add Categories only
                End If
            End If
        Catch ex As Exception
            ErrorHandler.Handle(ex)
        End Try
        Return RowCount
    End Function

    ''' <summary>
    ''' Returns the display names of the non-embedded attachments, separated by commas, such as
    ''' "a.pdf, b.docx". It returns an empty string when there are no attachments or when reading
    ''' them fails.
    ''' </summary>
    Private Function AttachmentNames() As String
        Dim attCollection As Outlook.Attachments = Nothing
        Try
            If olMail.Attachments IsNot Nothing Then
                attCollection = olMail.Attachments
                Dim s As New System.Text.StringBuilder
                For intA As Integer = 1 To olMail.Attachments.Count
                    If Not AttachmentIsEmbedded(olMail.Attachments.Item(intA)) Then
                        If s.Length > 0 Then s.Append(", ")
                        s.Append(attCollection(intA).DisplayName)
                    End If

                Next
                Return s.ToString
            Else
                Return String.Empty
            End If
        Catch ex As Exception
            ErrorHandler.Handle(ex)
            Return String.Empty
        Finally
            If attCollection IsNot Nothing Then
                Marshal.ReleaseComObject(attCollection)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Writes one caption and value pair into a two-column table row, with the caption in bold and
    ''' the value in normal weight.
    ''' </summary>
    Private Sub SetTableCellText(ByRef p_wrdTable As Word.Table, ByVal p_intRow As Integer, ByVal p_strCaption As String, ByVal p_strValue As String)
        With p_wrdTable
            .Cell(p_intRow, 1).Range.Text = p_strCaption
            .Cell(p_intRow, 1).Range.Font.Bold = True
            .Cell(p_intRow, 2).Range.Text = p_strValue
            .Cell(p_intRow, 2).Range.Font.Bold = False
        End With
    End Sub
    ''' <summary>
    ''' Builds Word's page range text from page 1: 1 gives "1", and 4 gives "1-4".
    ''' </summary>
    Private Function PageRangeString(ByVal intPages As Integer) As String
        If intPages = 1 Then
            PageRangeString = "1"
        Else
            PageRangeString = "1" & "-" & intPages.ToString
        End If
    End Function

    ''' <summary>
    ''' Sets every paragraph to single line spacing with no space after. Each paragraph has its own
    ''' Try, so a paragraph Word refuses to change is logged and the rest are still processed.
    ''' </summary>
    Private Sub CheckParagraphFormatInWordDoc(ByVal p_Doc As Word.Document)
        For Each p As Word.Paragraph In p_Doc.Range(Start:=0, End:=p_Doc.Characters.Count).Paragraphs
            Try
                p.LineSpacingRule = WdLineSpacing.wdLineSpaceSingle
                p.SpaceAfter = 0
                p.Format.CloseUp()
                p.Format.SpaceAfter = 0
            Catch ex As Exception
                Log.Error(ex)
            End Try
            p = Nothing
        Next
    End Sub

    ''' <summary>
    ''' Word margins are in points, so this gives 0.75 inch at top and bottom and 0.5 inch at the
    ''' sides. Changing them changes page counts and therefore the savings figures.
    ''' </summary>
    Private Sub SetWordDocMargins(ByRef wd As Word.Document)

        Try
            With wd.PageSetup
                .TopMargin = 54
                .BottomMargin = 54
                .LeftMargin = 36
                .RightMargin = 36
            End With
        Catch ex As Exception
            ErrorHandler.Handle(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Adds a centred page-number field in 9-point type to the primary footer of the first section;
    ''' alignment and size are applied again after the field is inserted.
    ''' </summary>
    Private Sub SetFooters(ByRef wrdDoc As Word.Document)
        Try
            With wrdDoc.Sections(1).Footers(WdHeaderFooterIndex.wdHeaderFooterPrimary)
                .Range.ParagraphFormat.Alignment = WdParagraphAlignment.wdAlignParagraphCenter
                .Range.Font.Size = 9
                .Range.Fields.Add(.Range, WdFieldType.wdFieldPage, "", True)
                .Range.ParagraphFormat.Alignment = WdParagraphAlignment.wdAlignParagraphCenter
                .Range.Font.Size = 9
            End With
        Catch ex As Exception
            ErrorHandler.Handle(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Estimates what a page-limited print used. Sheets come from the page count. Characters are
    ''' page 1's count plus an average for each later page, capped at the full total. Example: 9000
    ''' characters over 3 pages with 3000 on page 1, printing 2 pages: (9000-3000)/2 = 3000 per
    ''' page, so 3000+3000 = 6000.
    ''' </summary>
    Private Sub SetNumbersForPrintRecords(ByVal p_intPages As Integer)

        If My.Settings.DoubleSidedPrinting Then
            intSheetsPrinted = SheetsNeeded(p_intPages)
        Else
            intSheetsPrinted = p_intPages
        End If

        If p_intPages = 1 Then
            intCharactersPrinted = intCharactersOnPage1
        Else
            Dim intCharOnCompletePages As Integer = CInt((intCharactersInEmail - intCharactersOnPage1) / (intPagesInEmail - 1))
            Dim intCalculatedCharacters As Integer = intCharactersOnPage1 + intCharOnCompletePages * (p_intPages - 1)
            If intCalculatedCharacters > intCharactersInEmail Then
                ' At this point in the sequence of stats calculation we don't know intCharactersAfterTrimming
                intCharactersPrinted = intCharactersInEmail
            Else
                intCharactersPrinted = intCalculatedCharacters
            End If
        End If
    End Sub

    ''' <summary>
    ''' Prints a newly arrived item without a dialog when the setting is on. folderIsReadOnly is
    ''' forced True so only a copy is trimmed, and it is restored in Finally. The empty Catch
    ''' discards every error. If the setting says so, the item is marked unread and saved again
    ''' afterwards.
    ''' </summary>
    Friend Sub PrintOnArrival(ByVal Item As Object)
        If My.Settings.PrintOnArrival = False Then Exit Sub
        Dim blnPreviousValueOfFolderIsReadOnly As Boolean = folderIsReadOnly
        Try
            Log.NewMethod("*** Print on arrival ***")
            LogPrintJobNumber()
            olMail = TryCast(Item, Outlook.MailItem)
            If olMail IsNot Nothing Then
                blnPreviousValueOfFolderIsReadOnly = folderIsReadOnly
                folderIsReadOnly = True
                PrintSingleMessage(False)

                If My.Settings.KeepUnReadAfterPrintOnArrival = True Then
                    olMail.UnRead = True
                    olMail.Save()
                End If
            End If
        Catch
        Finally
            folderIsReadOnly = blnPreviousValueOfFolderIsReadOnly
        End Try

    End Sub

    ''' <summary>
    ''' Prints an outgoing item before it is sent. blnPrintOnSendInProgress is set before the Try,
    ''' so measurement is skipped and a second send is refused until Finally clears it. When
    ''' prompting is on, the typed number sets the copies: "2" prints twice and "0" prints none.
    ''' Text that is not a number makes CInt throw, the empty Catch swallows it, and nothing is
    ''' printed.
    ''' </summary>
    Friend Sub PrintOnSend(ByVal item As Object)
        If CondidtionsForPrintOnSendAreMet(item) = False Then Exit Sub
        Dim blnPreviousValueOfFolderIsReadOnly As Boolean = folderIsReadOnly
        blnPrintOnSendInProgress = True
        Try
            Log.NewMethod("*** Print on send ***")
            LogPrintJobNumber()

            olMail = TryCast(item, Outlook.MailItem)

            If olMail IsNot Nothing Then
                blnPreviousValueOfFolderIsReadOnly = folderIsReadOnly
                folderIsReadOnly = True
                blnPrintingOnSendWithoutHeaders = Not My.Settings.IncludeHeadersOnPrintOnSend

                Dim intCopies As Integer = 1
                If My.Settings.PromptBeforePrintOnSend = True Then intCopies = CInt(InputBox(MessageToConfirmPrintOnSendAndSetNumberOfCopies, "PJ1: Print before Send", "1"))
                If intCopies > 0 Then
                    For Cnt As Integer = 1 To intCopies
                        PrintSingleMessage(False)
                    Next
                End If
            End If
        Catch
        Finally
            folderIsReadOnly = blnPreviousValueOfFolderIsReadOnly
            Log.EndMethod()
            blnPrintingOnSendWithoutHeaders = False
            blnPrintOnSendInProgress = False
        End Try
    End Sub

    ''' <summary>
    ''' Allows print-on-send only when the setting is on, the user is not printing from Sent Items,
    ''' and no other print-on-send is running. In that last case the user is also shown which
    ''' message was skipped.
    ''' </summary>
    Private Function CondidtionsForPrintOnSendAreMet(ByVal item As Object) As Boolean
        If My.Settings.PrintOnSend = True Then
            If blnUserPrintingFromSentItems Then Return False
            If blnPrintOnSendInProgress Then 'second item being sent before the print job for the first has completed
                ShowMessageForFailedSecondMessagePrint(item)
                Return False
            Else
                Return True
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Builds and shows a message for the skipped item, adding subject and sender when the item is
    ''' a mail item. If those cannot be read, only the first line is shown and logged.
    ''' </summary>
    Private Sub ShowMessageForFailedSecondMessagePrint(item As Object)
        Dim sb As New Text.StringBuilder
        sb.AppendLine("PrintJust1 tried to print the an email before the process to print the current job has completed.")
        Dim sentMailItem As Outlook.MailItem
        Try

            If TypeOf item Is Outlook.MailItem Then
                sentMailItem = CType(item, Outlook.MailItem)
                sb.AppendLine("Subject: " & sentMailItem.Subject)
                sb.AppendLine("From: " & sentMailItem.SenderName)
            End If
        Catch
            Log.Record("Could not get details of message.")
        End Try

        MessageBox.Show(sb.ToString)
        Log.Record(sb.ToString)

    End Sub

    ''' <summary>
    ''' Prompt text for the print-on-send input box, showing the subject and recipients of olMail.
    ''' </summary>
    Private Function MessageToConfirmPrintOnSendAndSetNumberOfCopies() As String
        Dim sb As New Text.StringBuilder
        sb.AppendLine("Print this message before sending it?")
        sb.AppendLine()
        sb.AppendLine("Subject: " & olMail.Subject)
        sb.AppendLine()
        sb.AppendLine("To: " & olMail.To)
        sb.AppendLine()
        sb.AppendLine("Enter the number of copies to print (0 for none)")
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Clears the counters before a new message is measured. intCharactersOnPage1 and
    ''' InkSavedPrintingPage1 are left as they are; CalculateSavings overwrites them when it
    ''' measures the full email.
    ''' </summary>
    Friend Sub ZeroVariablesForTrackingSavings()
        intPagesInEmail = 0 ' No
        intSheetsPrinted = 0
        intPagesAfterTrimming = 0  ' No
        intSheetsNeeded = 0
        intSheetsNeededToPrintTrimmedEmail = 0
        PaperSaved = 0
        intCharactersInEmail = 0   ' No
        intCharactersAfterTrimming = 0   ' No
        intCharactersPrinted = 0    ' ? 
        InkSaved = 0
    End Sub

    ''' <summary>
    ''' On the first run of a new version, carries settings over from the previous version's file,
    ''' clears the new-version flag, writes "false" to a registry value and saves. Otherwise it
    ''' reloads the saved settings. A configuration error goes to HandleConfigError.
    ''' </summary>
    Friend Sub CheckMySettingsAndUpgradeIfNecessary()
        Try
            If My.Settings.IsNewVersion Then
                My.Settings.Upgrade()
                My.Settings.IsNewVersion = False
                RegManager.Write(RegManager.RegKeyVersionDetailsHaveBeenRecordedOnWeb, "false")
                My.Settings.Save()
            Else
                My.Settings.Reload()
            End If
        Catch ex1 As Configuration.ConfigurationException
            HandleConfigError(ex1)
        Catch ex As Exception
            ErrorHandler.Handle(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the user settings file named in the configuration error and asks for a restart. If
    ''' no path can be taken from the error, it does nothing.
    ''' </summary>
    Friend Sub HandleConfigError(ByVal ex As Configuration.ConfigurationException)
        Dim strConfigFilePath = ErrorHandler.UserConfigPathFromErrorMessage(ex)
        If Not String.IsNullOrEmpty(strConfigFilePath) Then
            IO.File.Delete(strConfigFilePath)
            blnRestartNeeded = True
            Dim sb As New StringBuilder
            sb.AppendLine("There was a problem with your user settings file and it has been deleted.")
            sb.AppendLine()
            sb.AppendLine("This means any options you set will revert to their default settings.")
            sb.AppendLine()
            sb.AppendLine("Please restart Outlook.")
            MessageBox.Show(sb.ToString(), "PrintJust1")
        End If
    End Sub

    ''' <summary>
    ''' Text summary of the main user and company settings, one "Name = value" line each.
    ''' </summary>
    Friend Function SettingsAsMessage() As String
        Dim sbSettings As New StringBuilder
        sbSettings.AppendLine("*** User Settings ***")
        sbSettings.AppendLine("Allow Print Pages = " & My.Settings.PrintPagesOptionAvailable.ToString)
        sbSettings.AppendLine("Calculate Savings = " & My.Settings.CalculateSavings.ToString)
        sbSettings.AppendLine("Double Sided Printing = " & My.Settings.DoubleSidedPrinting.ToString)
        sbSettings.AppendLine("Intercept Built-In Print Commands = " & My.Settings.InterceptBuiltInPrintCommands.ToString)
        sbSettings.AppendLine("Print On Arrival = " & My.Settings.PrintOnArrival.ToString)
        sbSettings.AppendLine("Print On Send = " & My.Settings.PrintOnSend.ToString)
        sbSettings.AppendLine("Print PP1 Footer On Truncated Emails = " & My.Settings.PrintPP1FooterOnTruncatedEmails.ToString)
        sbSettings.AppendLine("Search For Alternative File Locations = " & My.Settings.SearchForAlternativeFileLocations.ToString)
        sbSettings.AppendLine("ShortCut Key For PP1 = " & My.Settings.ShortCutKeyForPP1.ToString)
        sbSettings.AppendLine("ShortCut Key For PP1Q = " & My.Settings.ShortCutKeyForPP1Q.ToString)
        sbSettings.AppendLine("Shortcut P Action = " & My.Settings.ShortcutPAction.ToString)
        sbSettings.AppendLine()
        sbSettings.AppendLine("*** Company Settings ***")
        sbSettings.AppendLine("Company Option Block Explanation On PrintOuts = " & My.Settings.CompanyOptionBlockExplanationOnPrintOuts.ToString)
        sbSettings.AppendLine("Company Option Block Print on Arrival = " & My.Settings.CompanyOptionBlockPrintOnArrival.ToString)
        sbSettings.AppendLine("Company Option Enforce Double Side Printing = " & My.Settings.CompanyOptionEnforceDoubleSidePrinting.ToString)
        sbSettings.AppendLine("Company Option Intercept Print Commands = " & My.Settings.CompanyOptionEnforceInterceptOutlookPrintCommands.ToString)

        Return sbSettings.ToString
    End Function

    ''' <summary>
    ''' Reads company policy values from the registry and copies them into My.Settings. Values are
    ''' compared in lower case, and a value that is not recognised leaves its setting unchanged. For
    ''' most Block and Enforce options, a missing value means False. For
    ''' EnforceCollectPageCountData, EnforceAllPrintersAreDoubleSided, the two print-pages values
    ''' and EnforceTreatAllMessagesAsReadOnly, a missing value keeps the current setting.
    ''' </summary>
    Friend Sub ReadCompanySettingsFromRegistry()
        Dim strEnforceInterceptOutlookPrintCommands As String = "EnforceInterceptOutlookPrintCommands"
        Dim strEnforceCollectPageCountData As String = "EnforceCollectPageCountData"
        Dim strEnforceAllPrintersAreDoubleSided As String = "EnforceAllPrintersAreDoubleSided"
        Dim strEnforceCtrlP As String = "EnforceCtrlP"
        Dim strEnforceAllowPrintPages As String = regKeyNameAllowPrintPages


        Dim strCalculateSavings = "CalculateSavings"


        Dim strTempValue As String

        strTempValue = RegManager.Read("BlockExplanationOnPrintOuts").ToLower
        If strTempValue = String.Empty Then
            My.Settings.CompanyOptionBlockExplanationOnPrintOuts = False
        ElseIf strTempValue = "true" Then
            My.Settings.CompanyOptionBlockExplanationOnPrintOuts = True
        ElseIf strTempValue = "false" Then
            My.Settings.CompanyOptionBlockExplanationOnPrintOuts = False
        End If

        strTempValue = RegManager.Read("BlockPrintOnArrival").ToLower
        If strTempValue = String.Empty Then
            My.Settings.CompanyOptionBlockPrintOnArrival = False
        ElseIf strTempValue = "true" Then
            My.Settings.CompanyOptionBlockPrintOnArrival = True
        ElseIf strTempValue = "false" Then
            My.Settings.CompanyOptionBlockPrintOnArrival = False
        End If

        strTempValue = RegManager.Read("BlockPrintAttachments").ToLower
        If strTempValue = String.Empty Then
            My.Settings.CompanyOptionBlockPrintAttachments = False
        ElseIf strTempValue = "true" Then
            My.Settings.CompanyOptionBlockPrintAttachments = True
        ElseIf strTempValue = "false" Then
            My.Settings.CompanyOptionBlockPrintAttachments = False
        End If

        strTempValue = RegManager.Read("BlockUseOfWord").ToLower
        If strTempValue = String.Empty Then
            My.Settings.CompanyOptionBlockUseOfWord = False
        ElseIf strTempValue = "true" Then
            My.Settings.CompanyOptionBlockUseOfWord = True
        ElseIf strTempValue = "false" Then
            My.Settings.CompanyOptionBlockUseOfWord = False
        End If

        strTempValue = RegManager.Read(strEnforceInterceptOutlookPrintCommands).ToLower
        If strTempValue = String.Empty Then
            My.Settings.CompanyOptionEnforceInterceptOutlookPrintCommands = False
        ElseIf strTempValue = "true" Then
            My.Settings.CompanyOptionEnforceInterceptOutlookPrintCommands = True
        ElseIf strTempValue = "false" Then
            My.Settings.CompanyOptionEnforceInterceptOutlookPrintCommands = False
        End If

        strTempValue = RegManager.Read(strEnforceCollectPageCountData).ToLower
        If strTempValue = String.Empty Then
            'Leave as default setting
        ElseIf strTempValue = "true" Then
            My.Settings.CalculateSavings = True
        ElseIf strTempValue = "false" Then

        End If
        strTempValue = RegManager.Read(strEnforceAllPrintersAreDoubleSided).ToLower
        If strTempValue = String.Empty Then
            'Leave as default setting
        ElseIf strTempValue = "true" Then
            My.Settings.DoubleSidedPrinting = True
        ElseIf strTempValue = "false" Then
            My.Settings.DoubleSidedPrinting = False 'This setting should come from the database
        End If

        strTempValue = RegManager.Read("EnforcePrintPagesOnByDefault").ToLower
        If strTempValue = String.Empty Then

        ElseIf strTempValue = "true" Then
            My.Settings.CompanyOptionEnforcePrintPagesOnByDefault = True
        ElseIf strTempValue = "false" Then
            My.Settings.CompanyOptionEnforcePrintPagesOnByDefault = False
        End If

        strTempValue = RegManager.Read("EnforceTreatAllMessagesAsReadOnly").ToLower
        If strTempValue = String.Empty Then

        ElseIf strTempValue = "true" Then
            My.Settings.CompanyOptionEnforceTreatAllMessagesAsReadOnly = True
        ElseIf strTempValue = "false" Then
            My.Settings.CompanyOptionEnforceTreatAllMessagesAsReadOnly = False
        End If

        ' The footer text is stored as the company wrote it.
        strTempValue = RegManager.Read("EnforcedCompanyFooter")
        If String.IsNullOrEmpty(strTempValue) Then
            My.Settings.CompanyOptionEnforceCustomizedFooter = False
        Else
            My.Settings.CompanyOptionEnforceCustomizedFooter = True
            My.Settings.CustomizedFooter = strTempValue
        End If

        strTempValue = RegManager.Read("EnforcePromptBeforePrintOnSend").ToLower
        If strTempValue = String.Empty Then
            My.Settings.CompanyOptionEnforcePromptBeforePrintOnSend = False
        ElseIf strTempValue = "true" Then
            My.Settings.CompanyOptionEnforcePromptBeforePrintOnSend = True
        ElseIf strTempValue = "false" Then
            My.Settings.CompanyOptionEnforcePromptBeforePrintOnSend = False
        End If

        ' "ol", "pj1" and "pj1q" choose the matching shortcut action and lock it; any other
        ' non-empty value changes nothing.
        strTempValue = RegManager.Read(strEnforceCtrlP).ToLower
        If strTempValue = String.Empty Then
            My.Settings.CompanyOptionEnforceCtrlP = False
        ElseIf strTempValue = "ol" Then
            My.Settings.ShortcutPAction = strKeyboardShortcutActionOutlook
            My.Settings.CompanyOptionEnforceCtrlP = True
        ElseIf strTempValue = "pj1" Then
            My.Settings.ShortcutPAction = strKeyboardShortcutPActionPP1
            My.Settings.CompanyOptionEnforceCtrlP = True
        ElseIf strTempValue = "pj1q" Then
            My.Settings.ShortcutPAction = strKeyboardShortcutPActionPP1Quick
            My.Settings.CompanyOptionEnforceCtrlP = True
        End If

        strTempValue = RegManager.Read(strEnforceAllowPrintPages).ToLower
        If strTempValue = String.Empty Then

        ElseIf strTempValue = "true" Then
            My.Settings.PrintPagesOptionAvailable = True

        ElseIf strTempValue = "false" Then
            My.Settings.PrintPagesOptionAvailable = False
        End If

        ' This value is read last, so it overrides EnforceCollectPageCountData: with that value
        ' "true" and this one missing, CalculateSavings ends False.
        strTempValue = RegManager.Read(strCalculateSavings).ToLower
        If strTempValue = String.Empty Then
            My.Settings.CalculateSavings = False
        ElseIf strTempValue = "true" Then
            My.Settings.CalculateSavings = True
        ElseIf strTempValue = "false" Then
            My.Settings.CalculateSavings = False
        End If

    End Sub

    ''' <summary>
    ''' Turns on or off the user settings that company options force. Order matters. Blocking Word
    ''' also disables page printing and savings calculation. Setting a customized footer turns the
    ''' explanation footer back on even if an earlier line blocked it.
    ''' </summary>
    Friend Sub ImplementCompanySettings()
        With My.Settings
            If .CompanyOptionEnforceDoubleSidePrinting Then My.Settings.DoubleSidedPrinting = True
            If .CompanyOptionEnforceInterceptOutlookPrintCommands Then
                My.Settings.InterceptBuiltInPrintCommands = True

            End If
            If .CompanyOptionEnforcePrintPagesOnByDefault Then My.Settings.PrintPagesOnByDefault = True
            If .CompanyOptionEnforcePromptBeforePrintOnSend Then My.Settings.PromptBeforePrintOnSend = True
            If .CompanyOptionEnforceTreatAllMessagesAsReadOnly Then My.Settings.TreatAllMessagesAsReadOnly = True
            If .CompanyOptionBlockExplanationOnPrintOuts Then My.Settings.PrintPP1FooterOnTruncatedEmails = False
            If .CompanyOptionBlockPrintAttachments Then My.Settings.PrintAttachments = False
            If .CompanyOptionBlockPrintOnArrival Then My.Settings.PrintOnArrival = False
            If .CompanyOptionBlockUseOfWord Then
                My.Settings.PrintPagesOptionAvailable = False
                My.Settings.CalculateSavings = False
                .CompanyOptionEnforceDoubleSidePrinting = False
            End If

            If .CompanyOptionBlockRememberPrintAttachments Then My.Settings.PrintAttachments = False

            If Not String.IsNullOrEmpty(.CustomizedFooter) Then
                My.Settings.CompanyOptionBlockExplanationOnPrintOuts = False
                My.Settings.PrintPP1FooterOnTruncatedEmails = True
            End If

        End With
    End Sub

    ''' <summary>
    ''' Maps the form's horizontal DPI to a scale factor: 96 gives 1, 120 gives 1.25, 144 gives 1.5,
    ''' 192 gives 2, and any other value gives 1.
    ''' </summary>
    Public Function ScreenMagnification(ByVal frm As Form) As Double
        Dim gr As Graphics = frm.CreateGraphics()
        Try
            Log.Record("Screen magnification: DpiX=" & gr.DpiX.ToString & " DpiY=" & gr.DpiY)
            Log.WriteToFile()
            If gr.DpiX = 96 Then
                Return 1
            ElseIf gr.DpiX = 120 Then
                Return 1.25

            ElseIf gr.DpiX = 144 Then
                Return 1.5

            ElseIf gr.DpiX = 192 Then
                Return 2

            Else

                Return 1
            End If
        Finally
            gr.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Counts one evaluation use for an unlicensed copy and saves it straight away. The check runs
    ''' before the increment, so with intME at 20 the counter rises to 21 and then stops.
    ''' </summary>
    Friend Sub IfNotLicencedIncrementEvaluationCounter()
        If oLicence.Licenced Then Exit Sub
        If My.Settings.EvalsUsed > intME Then Exit Sub
        My.Settings.EvalsUsed += 1
        My.Settings.Save()

    End Sub

#End Region

End Module
