Imports CyviTia.AddinUtils
Imports Microsoft.Office.Interop

Partial Module Module1

#Region "Public Variables"
    ''' <summary>
    ''' The email being printed, made by AnalyseAndPrepareEmail for each message.
    ''' </summary>
    Friend oMailMessage As clsMailMessage
#End Region

#Region "Printing Methods"
    ''' <summary>
    ''' The Outlook memo-style header table (From, Sent, To, Cc, Subject, ...) at the end of the
    ''' Word document, below the user name heading. Rows left over stay blank above the body.
    ''' </summary>
    Private Sub AddEmailHeadings(ByVal p_Doc As Word.Document)
        Dim wrdTable As Word.Table = Nothing
        Dim strTask As String = "Listing headings"
        Try
            Dim lstHeadings As New List(Of String())
            If String.IsNullOrEmpty(olMail.SenderName) Then
                lstHeadings.Add({"From:", Info.OutlookUserName})
            Else
                lstHeadings.Add({"From:", olMail.SenderName})
            End If
            ' An item not yet sent has SentOn 1 January 4501.
            If olMail.SentOn.Year < 4501 Then
                lstHeadings.Add({"Sent:", olMail.SentOn.ToLongDateString & " " & olMail.SentOn.ToShortTimeString})
            End If
            lstHeadings.Add({"To:", olMail.To})
            If Not String.IsNullOrEmpty(olMail.CC) Then lstHeadings.Add({"Cc:", olMail.CC})
            If Not String.IsNullOrEmpty(olMail.BCC) Then lstHeadings.Add({"Bcc:", olMail.BCC})
            lstHeadings.Add({"Subject:", olMail.Subject})
            Select Case olMail.Importance
                Case Outlook.OlImportance.olImportanceHigh
                    lstHeadings.Add({"Importance:", "High"})
                Case Outlook.OlImportance.olImportanceLow
                    lstHeadings.Add({"Importance:", "Low"})
            End Select
            If olMail.FlagStatus <> Outlook.OlFlagStatus.olNoFlag Then
                lstHeadings.Add({"Flag Status:", If(olMail.FlagStatus = Outlook.OlFlagStatus.olFlagComplete, "Completed", "Flagged")})
                If olMail.TaskStartDate.Year < 4501 Then lstHeadings.Add({"Start Date:", olMail.TaskStartDate.ToLongDateString})
                If olMail.TaskDueDate.Year < 4501 Then lstHeadings.Add({"Due Date:", olMail.TaskDueDate.ToLongDateString})
            End If
            Dim strAttachments As String = AttachmentNames()
            If Not String.IsNullOrEmpty(strAttachments) Then lstHeadings.Add({"Attachments:", strAttachments})
            If Not String.IsNullOrEmpty(olMail.Categories) Then lstHeadings.Add({"Categories:", olMail.Categories})

            strTask = "Adding header table"
            Dim intEnd As Integer = p_Doc.Content.End - 1
            wrdTable = p_Doc.Tables.Add(p_Doc.Range(Start:=intEnd, End:=intEnd), Math.Max(RowsNeededForEmailHeaderTable(), lstHeadings.Count), 2)
            For intRow As Integer = 1 To lstHeadings.Count
                strTask = "Setting header row " & intRow.ToString
                SetTableCellText(wrdTable, intRow, lstHeadings(intRow - 1)(0), lstHeadings(intRow - 1)(1))
            Next
        Catch ex As Exception
            Log.Error(ex, strTask)
        Finally
            If wrdTable IsNot Nothing Then
                Marshal.ReleaseComObject(wrdTable)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Pastes the email copied by CopyDocWithHtmlBodyToClipboard at the end of the document,
    ''' below the headings.
    ''' </summary>
    Private Sub PasteEmailFromClipboardToEndOfDocument(ByVal p_Doc As Word.Document)
        Try
            ' The end is just before the document's final paragraph mark.
            Dim intEnd As Integer = p_Doc.Content.End - 1
            p_Doc.Range(Start:=intEnd, End:=intEnd).Paste()
        Catch ex As Exception
            Log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Prints a saved attachment with the program for its kind: PDF through the PDF viewer, Word
    ''' documents and text through Word (unless the company blocks Word), workbooks through Excel,
    ''' anything else through the file's own print command.
    ''' </summary>
    Private Sub PrintFilesUsingWindowsDefaults(ByVal FilePath As String)
        Log.NewMethod("PrintFilesUsingWindowsDefaults")
        Try
            If String.IsNullOrEmpty(FilePath) OrElse Not IO.File.Exists(FilePath) Then
                Log.Record("Attachment file not found: " & FilePath)
            Else
                Select Case IO.Path.GetExtension(FilePath).ToLower
                    Case ".pdf"
                        PrintPDF(FilePath)
                    Case ".doc", ".docx", ".docm", ".dot", ".dotx", ".rtf", ".odt", ".txt"
                        If My.Settings.CompanyOptionBlockUseOfWord Then
                            PrintOtherAttachment(FilePath)
                        Else
                            PrintDoc(FilePath)
                        End If
                    Case ".xls", ".xlsx", ".xlsm", ".xlsb", ".csv"
                        PrintExcelSheet(FilePath)
                    Case Else
                        PrintOtherAttachment(FilePath)
                End Select
            End If
        Catch ex As Exception
            ErrorHandler.Handle(ex, , FilePath)
        End Try
        Log.EndMethod()
    End Sub
#End Region

End Module
