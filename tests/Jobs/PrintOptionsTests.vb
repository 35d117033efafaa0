Imports System.IO

''' <summary>J9 savings in the print dialog, J10 print pages (and full text, copies), J11 attachments.</summary>
Public Class PrintOptionsTests

    ''' <summary>A reply of a few lines above a long earlier message (about four pages of it).</summary>
    Friend Shared Function LongReply(marker As String) As String
        Dim earlier = String.Join(vbCrLf, Enumerable.Range(1, 220).Select(Function(i) "Earlier line " & i & " of the quoted message."))
        ' The marker sits on the first line, so every kind of print (trimmed, first N pages or
        ' full text) holds it and the printed PDF can be found by it. The original-message
        ' separator divides the few-line reply from the 220 quoted lines.
        Return "Latest reply " & marker & vbCrLf & "Thanks, see you Monday." & vbCrLf & vbCrLf &
               "-----Original Message-----" & vbCrLf & "From: Sam Taylor" & vbCrLf & earlier
    End Function

    <Fact>
    Public Sub J9_CalculateSavings_DialogShowsPagesSheetsCharactersInkAndPaperSaved()
        Ui.Run(Sub()
                   Service.Start()
                   Using host As New AddinHost()
                       host.AddMail("Inbox", "Savings J9", LongReply("J9SAVE"))
                       host.Start()
                       PrintJust1.My.Settings.CalculateSavings = True
                       PrintJust1.My.Settings.DoubleSidedPrinting = True
                       PrintJust1.My.Settings.PrintPagesOptionAvailable = True
                       Dim dlg As PrintJust1.PrintDialogueRadForm = Nothing
                       Dim shown As String() = Nothing, savings As New List(Of String)
                       ' The handler is registered before the ribbon click, so it runs when the
                       ' dialog opens. It reads the figures first, then walks through the choices,
                       ' then prints.
                       host.Dialogs.On("PrintDialogueRadForm", Sub(f)
                                                                   dlg = CType(f, PrintJust1.PrintDialogueRadForm)
                                                                   ' Captured before any choice is changed, so these
                                                                   ' are the figures for the default choice. Their
                                                                   ' order fixes the indexes asserted below: 0-3 pages
                                                                   ' and sheets (whole, trimmed), 4-5 characters, 6 ink
                                                                   ' saving and 7 paper saved.
                                                                   shown = {dlg.lblPagesInEmail.Text, dlg.lblPagesAfterTrimming.Text, dlg.lblSheetsInEmail.Text, dlg.lblSheetsAfterTrimming.Text,
                                                                            dlg.lblCharsInEmail.Text, dlg.lblCharsAfterTrimming.Text, dlg.lblInkSaving.Text, dlg.lblPaperSaved.Text}
                                                                   ' The Savings box of each choice: paper and ink saved on the choice's colour, as shown.
                                                                   Dim labels = {dlg.lblPaperSavingLabel, dlg.lblPaperSaved, dlg.lblInkSavingLabel, dlg.lblInkSaving}
                                                                   ' Records each visible label inside grpSavingsGreen
                                                                   ' as "text/colour name", joined by spaces. A hidden
                                                                   ' label drops out of the string, so the regexes
                                                                   ' below also check which labels are shown.
                                                                   Dim look = Sub() savings.Add(String.Join(" ", labels.Where(Function(l) l.Visible AndAlso dlg.grpSavingsGreen.Contains(l)).Select(Function(l) l.Text & "/" & l.BackColor.Name)))
                                                                   ' savings(0) is the default choice. savings(1) is
                                                                   ' the first 2 pages, savings(2) the first 3 pages
                                                                   ' and savings(3) the full text.
                                                                   look()
                                                                   dlg.optPrintPages.PerformClick()
                                                                   dlg.NumberOfPagesToPrintUpDown.Value = 2
                                                                   look()
                                                                   dlg.NumberOfPagesToPrintUpDown.Value = 3
                                                                   look()
                                                                   dlg.optFullText.PerformClick()
                                                                   look()
                                                                   dlg.optJustCurrentMessage.PerformClick()
                                                                   Dialogs.ClickButton(f, "RadButtonPrint")
                                                               End Sub)
                       ' Created before the click that prints, the same order every test in these
                       ' files keeps.
                       Dim printed As New Printed()
                       host.SelectMails("Savings J9")
                       host.ClickRibbon(host.Explorer, "PJ1 Dialog (CTRL+1)")
                       ' shown is set only inside the dialog handler, so this waits up to 20 for
                       ' the dialog to have opened.
                       Assert.True(Ui.PumpUntil(Function() shown IsNot Nothing, 20))
                       Assert.True(dlg.grpStatisitics.Visible AndAlso dlg.grpSavingsGreen.Visible)
                       ' Four pages whole (two sheets double-sided), one page trimmed: half the paper, most of the ink saved.
                       Assert.Equal({"4", "1", "2", "1"}, shown.Take(4).ToArray())
                       ' Commas are stripped first because the counts may carry thousands
                       ' separators that CInt would reject. The 220 quoted lines of about 38
                       ' characters each dwarf the two-line reply, so a factor of five is a loose
                       ' bound.
                       Assert.True(CInt(shown(4).Replace(",", "")) > 5 * CInt(shown(5).Replace(",", "")), String.Join(" ", shown))
                       ' One sheet printed out of two is 50% of the paper saved.
                       Assert.Equal("50%", shown(7))
                       ' The ink saving must be two digits starting with 9, that is 90% to 99%.
                       Assert.Matches("^9\d%$", shown(6))
                       Assert.Matches("^Paper Saving/Chartreuse 50%/Chartreuse Ink saving/Chartreuse 9\d%/Chartreuse$", savings(0))
                       ' Printing 2 of the 4 pages saves 50%, with the colour switching from
                       ' Chartreuse to Orange.
                       Assert.Matches("^Paper Saving/Orange 50%/Orange Ink saving/Orange \d+%/Orange$", savings(1))
                       ' Printing 3 of the 4 pages leaves 25% saved.
                       Assert.Matches("^Paper Saving/Orange 25%/Orange Ink saving/Orange \d+%/Orange$", savings(2))
                       ' The full text saves nothing, so both figures are exactly 0% and the
                       ' colour is OrangeRed.
                       Assert.Equal("Paper Saving/OrangeRed 0%/OrangeRed Ink saving/OrangeRed 0%/OrangeRed", savings(3))
                       Assert.Single(printed.WaitFor("J9SAVE"))
                   End Using
               End Sub)
    End Sub

    ''' <summary>J10: the dialog's "first N pages" (through Word) and "full text" (Outlook's print of the whole mail), with copies.</summary>
    <Theory>
    <InlineData("optPrintPages", 2, 1)>
    <InlineData("optFullText", 0, 2)>
    Public Sub J10_PrintPages_FirstNPagesOrFullText_WithCopies(choice As String, pages As Integer, copies As Integer)
        Ui.Run(Sub()
                   Service.Start()
                   ' The choice name goes into the marker, so each theory row's PDFs are told
                   ' apart from the other row's.
                   Dim marker = "J10" & choice
                   Using host As New AddinHost()
                       host.AddMail("Inbox", "Pages J10", LongReply(marker))
                       host.Start()
                       PrintJust1.My.Settings.PrintPagesOptionAvailable = True
                       host.Dialogs.On("PrintDialogueRadForm", Sub(f)
                                                                   Dim dlg = CType(f, PrintJust1.PrintDialogueRadForm)
                                                                   ' Visible only because PrintPagesOptionAvailable was
                                                                   ' set before the dialog opened.
                                                                   Assert.True(dlg.PrintPagesFlowLayoutPanel.Visible)
                                                                   ' The radio button is found by its control name,
                                                                   ' which is the theory's choice argument.
                                                                   Dialogs.Find(Of RadioButton)(f, choice).PerformClick()
                                                                   ' A pages value of 0 marks the full-text row, where
                                                                   ' the page count is left alone.
                                                                   If pages > 0 Then dlg.NumberOfPagesToPrintUpDown.Value = pages
                                                                   dlg.NumberOfCopiesUpDown.Value = copies
                                                                   Dialogs.ClickButton(f, "RadButtonPrint")
                                                               End Sub)
                       Dim printed As New Printed()
                       host.SelectMails("Pages J10")
                       host.ClickRibbon(host.Explorer, "PJ1 Dialog (CTRL+1)")
                       printed.WaitFor(marker, copies)
                       Dim pdfs = printed.WaitFor(marker, copies + 1, seconds:=4)
                       Assert.Equal(copies, pdfs.Count)
                       For Each pdf In pdfs
                           ' A first-N-pages copy must have exactly N pages. A full-text copy must
                           ' reach the last quoted line.
                           If pages > 0 Then
                               Assert.Equal(pages, Printed.Pages(pdf))
                           Else
                               Assert.Contains("Earlier line 220 ", Printed.Text(pdf))
                           End If
                       Next
                   End Using
               End Sub)
    End Sub

    ''' <summary>
    ''' J11: the dialog's "print attachments" box: the mail, the PDF (PDF viewer), the text file (Word),
    ''' the .csv (Excel) and another kind, a picture (the shell's "printto"), are printed.
    ''' </summary>
    <Fact>
    Public Sub J11_PrintAttachments_EachKindReachesThePrinter()
        Ui.Run(Sub()
                   Service.Start()
                   ' A fresh folder with a unique name, so runs do not share attachment files.
                   Dim dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "pj1-att-" & Guid.NewGuid().ToString("N"))).FullName
                   ' cups-pdf names a PDF after its job's title, the picture's file name here.
                   Dim picture = "J11p" & Guid.NewGuid().ToString("N").Substring(0, 6)
                   Dim files = {Path.Combine(dir, "report.pdf"), Path.Combine(dir, "letter.txt"), Path.Combine(dir, "figures.csv"), Path.Combine(dir, picture & ".png")}
                   ' A minimal one-page PDF whose only text is the marker J11PDFX, so its printout
                   ' can be found by text like the others.
                   File.WriteAllText(files(0), "%PDF-1.4" & vbLf & "1 0 obj<</Type/Catalog/Pages 2 0 R>>endobj" & vbLf & "2 0 obj<</Type/Pages/Kids[3 0 R]/Count 1>>endobj" & vbLf &
                                     "3 0 obj<</Type/Page/Parent 2 0 R/MediaBox[0 0 300 200]/Contents 4 0 R/Resources<</Font<</F1 5 0 R>>>>>>endobj" & vbLf &
                                     "4 0 obj<</Length 40>>stream" & vbLf & "BT /F1 12 Tf 20 100 Td (J11PDFX) Tj ET" & vbLf & "endstream endobj" & vbLf &
                                     "5 0 obj<</Type/Font/Subtype/Type1/BaseFont/Helvetica>>endobj" & vbLf & "trailer<</Root 1 0 R>>" & vbLf & "%%EOF" & vbLf)
                   File.WriteAllText(files(1), "Dear Sam," & vbLf & "J11WORDX letter text." & vbLf)
                   File.WriteAllText(files(2), "Item,Amount" & vbLf & "J11EXCELX,42" & vbLf)
                   ' A blank 40 by 20 bitmap; it has no marker and is tracked only by its file
                   ' name.
                   Using bmp As New Drawing.Bitmap(40, 20)
                       bmp.Save(files(3), Drawing.Imaging.ImageFormat.Png)
                   End Using
                   Using host As New AddinHost()
                       host.AddMail("Inbox", "Attachments J11", "Please print the attached J11MAILX.", attachments:={files(3), files(0), files(1), files(2)})
                       host.Start()
                       host.Dialogs.On("PrintDialogueRadForm", Sub(f)
                                                                   Dim dlg = CType(f, PrintJust1.PrintDialogueRadForm)
                                                                   Assert.True(dlg.grpAttachments.Visible)
                                                                   dlg.chkPrintAttachments.Checked = True
                                                                   Dialogs.ClickButton(f, "RadButtonPrint")
                                                               End Sub)
                       Dim printed As New Printed()
                       host.SelectMails("Attachments J11")
                       host.ClickRibbon(host.Explorer, "PJ1 Dialog (CTRL+1)")
                       ' The mail body, the PDF, the text file and the .csv must each give exactly
                       ' one PDF holding their marker.
                       For Each marker In {"J11MAILX", "J11PDFX", "J11WORDX", "J11EXCELX"}
                           Assert.True(printed.WaitFor(marker).Count = 1, marker & " not printed")
                       Next
                       ' Waits up to 40 for exactly one PDF named after the picture in the output
                       ' folder.
                       Assert.True(Ui.PumpUntil(Function() Directory.GetFiles(Printed.Folder, picture & "*.pdf").Length = 1, 40), "picture not printed")
                       Assert.True(PrintJust1.My.Settings.PrintAttachments)
                   End Using
                   ' Runs after the host's Using block has ended. It is skipped if an assertion
                   ' above fails.
                   Directory.Delete(dir, True)
               End Sub)
    End Sub

End Class
