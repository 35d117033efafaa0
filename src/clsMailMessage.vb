Imports CyviTia.AddinUtils
Imports Microsoft.Office.Interop

''' <summary>
''' Options for trimming, set by AnalyseAndPrepareEmail before each message is prepared.
''' </summary>
Friend Class PfTOptions
    ''' <summary>
    ''' True keeps the earlier messages appended below the latest one, so only discardable text
    ''' (disclaimers and notices) is cut. False keeps just the latest message.
    ''' </summary>
    Friend Shared ProcessAppendedMessages As Boolean
    ''' <summary>
    ''' False takes the images out of the trimmed HTML body.
    ''' </summary>
    Friend Shared ShowEmbeddedImages As Boolean = True
End Class

''' <summary>
''' One email prepared for printing just its latest message. TrimMessageForPrintJust1 finds where
''' the earlier messages or the discardable text begin and builds the trimmed bodies. In a
''' read-only folder the trimmed text goes on a copy of the mail (DummyMailItem) and the original
''' is never touched; in the Inbox the original shows the trimmed text. CleanUp puts the original
''' back as it was and deletes the copy.
''' </summary>
Friend Class clsMailMessage

    ''' <summary>
    ''' The lines mail programs write above an earlier message appended to a reply or forward.
    ''' Each match starts at the beginning of a line.
    ''' </summary>
    Private Shared ReadOnly rgxSeparators As System.Text.RegularExpressions.Regex() = {
        New System.Text.RegularExpressions.Regex("^[^\S\r\n]*-{2,}[^\S\r\n]*(Original Message|Forwarded message|Forwarded by\b)", System.Text.RegularExpressions.RegexOptions.Multiline Or System.Text.RegularExpressions.RegexOptions.IgnoreCase),
        New System.Text.RegularExpressions.Regex("^[^\S\r\n]*Begin forwarded message:", System.Text.RegularExpressions.RegexOptions.Multiline Or System.Text.RegularExpressions.RegexOptions.IgnoreCase),
        New System.Text.RegularExpressions.Regex("^[^\S\r\n]*From:[^\r\n]*\r?\n(?:[^\S\r\n]*\r?\n)?[^\S\r\n]*(?:Sent|Date):", System.Text.RegularExpressions.RegexOptions.Multiline),
        New System.Text.RegularExpressions.Regex("^[^\S\r\n]*_{10,}[^\S\r\n]*\r?\n(?:[^\S\r\n]*\r?\n)*[^\S\r\n]*[^\r\n:]{1,30}:", System.Text.RegularExpressions.RegexOptions.Multiline),
        New System.Text.RegularExpressions.Regex("^[^\S\r\n]*On\s[^\r\n]*(?:\r?\n[^\r\n]*)?\swrote:[^\S\r\n]*\r?$", System.Text.RegularExpressions.RegexOptions.Multiline)}

    ''' <summary>
    ''' HTML elements that start a new line in the text as displayed.
    ''' </summary>
    Private Shared ReadOnly strLineTags As String() = {"br", "p", "div", "tr", "li", "table", "blockquote", "pre", "ul", "ol", "h1", "h2", "h3", "h4", "h5", "h6"}
    Private Shared ReadOnly strVoidTags As String() = {"br", "hr", "img", "meta", "link", "input", "col", "area", "base", "wbr", "param", "source", "embed"}

    ''' <summary>
    ''' The copies made for printing and not yet deleted, of every message being printed: their
    ''' ItemAdd is neither an arriving nor a sent mail.
    ''' </summary>
    Friend Shared ReadOnly PrintCopies As New HashSet(Of Object)

    Private m_olOriginal As Outlook.MailItem
    Private m_olDummy As Outlook.MailItem
    Private m_blnPrintFooter As Boolean
    Private m_strCustomFooter As String
    Private m_blnFolderIsReadOnly As Boolean
    Private m_olBodyFormat As Outlook.OlBodyFormat
    Private m_strPlainTextBodyBackup As String = String.Empty
    Private m_strHtmlBodyBackup As String = String.Empty
    Private m_strJustOneMessagePlainText As String = String.Empty
    Private m_strJustOneMessageHTML As String = String.Empty
    Private m_blnHasBeenTrimmed As Boolean
    Private m_blnPrinterChanged As Boolean

    Friend Sub New(ByVal mail As Outlook.MailItem, ByVal printFooter As Boolean, ByVal customFooter As String, ByVal folderIsReadOnly As Boolean)
        Log.NewMethod("clsMailMessage.New")
        m_olOriginal = mail
        m_blnPrintFooter = printFooter
        m_strCustomFooter = customFooter
        m_blnFolderIsReadOnly = folderIsReadOnly
        Try
            ' An item with no EntryID (unsaved, or opened from an attachment) cannot be put back
            ' as it was, so it is handled as read-only.
            If String.IsNullOrEmpty(mail.EntryID) Then m_blnFolderIsReadOnly = True
            m_olBodyFormat = mail.BodyFormat
            m_strPlainTextBodyBackup = If(mail.Body, String.Empty)
            If m_olBodyFormat = Outlook.OlBodyFormat.olFormatHTML Then
                m_strHtmlBodyBackup = If(mail.HTMLBody, String.Empty)
            End If
            m_strJustOneMessagePlainText = m_strPlainTextBodyBackup
            m_strJustOneMessageHTML = m_strHtmlBodyBackup
        Catch ex As Exception
            ErrorHandler.Handle(ex)
        End Try
        Log.EndMethod()
    End Sub

#Region "Properties"
    Friend ReadOnly Property OriginalMailItem As Outlook.MailItem
        Get
            Return m_olOriginal
        End Get
    End Property

    ''' <summary>
    ''' The copy holding the trimmed text in a read-only folder. When no copy was needed (nothing
    ''' trimmed) the original is returned, which then holds the same text.
    ''' </summary>
    Friend ReadOnly Property DummyMailItem As Outlook.MailItem
        Get
            If m_olDummy Is Nothing Then Return m_olOriginal
            Return m_olDummy
        End Get
    End Property

    Friend ReadOnly Property HasBeenTrimmed As Boolean
        Get
            Return m_blnHasBeenTrimmed
        End Get
    End Property

    Friend ReadOnly Property JustOneMessagePlainText As String
        Get
            Return m_strJustOneMessagePlainText
        End Get
    End Property

    Friend ReadOnly Property JustOneMessageHTML As String
        Get
            Return m_strJustOneMessageHTML
        End Get
    End Property

    Friend ReadOnly Property PlainTextBodyBackup As String
        Get
            Return m_strPlainTextBodyBackup
        End Get
    End Property

    Friend ReadOnly Property HtmlBodyBackup As String
        Get
            Return m_strHtmlBodyBackup
        End Get
    End Property
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Keeps the latest message only: the bodies are cut where an earlier message is appended or
    ''' where an active discard point's text begins, and the explanation footer is added.
    ''' </summary>
    Friend Sub TrimMessageForPrintJust1()
        Log.NewMethod("TrimMessageForPrintJust1")
        Dim strTask As String = "Loading discard points"
        Try
            ' Reloaded for each message, so discard points saved in Options are used at once.
            dsDiscardPoints = New DiscardPoints
            dsDiscardPoints.LoadXML()

            strTask = "Trimming plain text"
            Dim intCut As Integer = CutPosition(m_strPlainTextBodyBackup)
            Dim blnPlainTextTrimmed As Boolean = intCut >= 0
            If blnPlainTextTrimmed Then m_strJustOneMessagePlainText = m_strPlainTextBodyBackup.Substring(0, intCut).TrimEnd()

            If m_olBodyFormat = Outlook.OlBodyFormat.olFormatHTML Then
                strTask = "Trimming HTML"
                Dim intHtmlCut As Integer = HtmlCutPosition(m_strHtmlBodyBackup)
                m_blnHasBeenTrimmed = intHtmlCut >= 0
                If m_blnHasBeenTrimmed Then
                    m_strJustOneMessageHTML = m_strHtmlBodyBackup.Substring(0, intHtmlCut)
                    If Not PfTOptions.ShowEmbeddedImages Then
                        m_strJustOneMessageHTML = System.Text.RegularExpressions.Regex.Replace(m_strJustOneMessageHTML, "<img\b[^>]*>", "", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                    End If
                End If
            Else
                m_blnHasBeenTrimmed = blnPlainTextTrimmed
            End If

            If m_blnHasBeenTrimmed Then
                strTask = "Adding footer"
                Dim strFooter As String = FooterText()
                If Not String.IsNullOrEmpty(strFooter) Then
                    m_strJustOneMessagePlainText &= vbCrLf & vbCrLf & strFooter
                End If
                If m_olBodyFormat = Outlook.OlBodyFormat.olFormatHTML Then
                    m_strJustOneMessageHTML = CloseOpenTags(m_strJustOneMessageHTML, FooterHtml(strFooter))
                End If

                strTask = "Showing trimmed text"
                If m_blnFolderIsReadOnly Then
                    ' Never on the original in a read-only folder: a copy carries the trimmed text.
                    m_olDummy = CType(m_olOriginal.Copy(), Outlook.MailItem)
                    PrintCopies.Add(m_olDummy)
                    PutTrimmedTextOn(m_olDummy)
                ElseIf Not My.Settings.PrintPagesOnByDefault Then
                    ' In the Inbox the original shows the trimmed text on screen. With pages printed
                    ' by default it is left whole until the user picks the trimmed print
                    ' (ApplyTrimmedVersionIfInInbox).
                    PutTrimmedTextOn(m_olOriginal)
                End If
            End If
            Log.Record("Message trimmed: " & m_blnHasBeenTrimmed.ToString)
        Catch ex As Exception
            ErrorHandler.Handle(ex, strTask)
        End Try
        Log.EndMethod()
    End Sub

    ''' <summary>
    ''' Prints the latest message only: the copy in a read-only folder, otherwise the original with
    ''' the trimmed text on it. Errors reach the caller, which decides whether printing succeeded.
    ''' </summary>
    Friend Sub PrintJust1(ByVal showDialogue As Boolean, ByVal copies As Integer)
        Log.NewMethod("PrintJust1")
        Try
            If UserChosePrinterAndCopies(showDialogue, copies) Then
                Dim olItem As Outlook.MailItem = DummyMailItem
                If m_blnHasBeenTrimmed Then PutTrimmedTextOn(olItem)
                PrintItem(olItem, copies)
            End If
        Finally
            ResetPrinterIfChanged()
            Log.EndMethod()
        End Try
    End Sub

    ''' <summary>
    ''' Prints the whole email as received, putting the full text back on the original first.
    ''' </summary>
    Friend Sub PrintWholeText(ByVal showDialogue As Boolean, ByVal copies As Integer)
        Log.NewMethod("PrintWholeText")
        Try
            If UserChosePrinterAndCopies(showDialogue, copies) Then
                RestoreOriginal()
                PrintItem(m_olOriginal, copies)
            End If
        Finally
            ResetPrinterIfChanged()
            Log.EndMethod()
        End Try
    End Sub

    ''' <summary>
    ''' Puts the original back as it was and deletes the copy. Safe to call more than once.
    ''' </summary>
    Friend Sub CleanUp()
        Log.NewMethod("CleanUp")
        Try
            RestoreOriginal()
            If m_olDummy IsNot Nothing Then
                m_olDummy.Delete()
                PrintCopies.Remove(m_olDummy)
                Marshal.ReleaseComObject(m_olDummy)
                m_olDummy = Nothing
            End If
        Catch ex As Exception
            ErrorHandler.Handle(ex)
        End Try
        Log.EndMethod()
    End Sub
#End Region

#Region "Private Methods"
    Private Sub PutTrimmedTextOn(ByVal olItem As Outlook.MailItem)
        If m_olBodyFormat = Outlook.OlBodyFormat.olFormatHTML Then
            olItem.HTMLBody = m_strJustOneMessageHTML
        Else
            olItem.Body = m_strJustOneMessagePlainText
        End If
    End Sub

    ''' <summary>
    ''' The trimmed text is never saved on the original, so putting the full text back in memory
    ''' leaves the stored item as it was.
    ''' </summary>
    Private Sub RestoreOriginal()
        If m_olBodyFormat = Outlook.OlBodyFormat.olFormatHTML Then
            If m_olOriginal.HTMLBody <> m_strHtmlBodyBackup Then
                m_olOriginal.HTMLBody = m_strHtmlBodyBackup
            End If
        ElseIf m_olOriginal.Body <> m_strPlainTextBodyBackup Then
            m_olOriginal.Body = m_strPlainTextBodyBackup
        End If
    End Sub

    Private Sub PrintItem(ByVal olItem As Outlook.MailItem, ByVal copies As Integer)
        For intCopy As Integer = 1 To copies
            ' Outlook's memo style, on the default printer.
            olItem.PrintOut()
        Next
        Log.Record("Copies printed: " & copies.ToString)
    End Sub

    ''' <summary>
    ''' With showDialogue the Windows print dialog picks the printer and the number of copies; the
    ''' printer chosen is the default until printing is over (ResetPrinterIfChanged). False when the user cancels.
    ''' </summary>
    Private Function UserChosePrinterAndCopies(ByVal showDialogue As Boolean, ByRef copies As Integer) As Boolean
        If Not showDialogue Then Return True
        Using dlgPrint As New PrintDialog
            dlgPrint.UseEXDialog = True
            dlgPrint.PrinterSettings.Copies = CShort(copies)
            If dlgPrint.ShowDialog() <> DialogResult.OK Then Return False
            copies = dlgPrint.PrinterSettings.Copies
            If dlgPrint.PrinterSettings.PrinterName <> Printer.CurrentWindowsDefaultPrinterName Then
                Printer.SetWindowsDefaultPrinter(dlgPrint.PrinterSettings.PrinterName)
                m_blnPrinterChanged = True
            End If
        End Using
        Return True
    End Function

    Private Sub ResetPrinterIfChanged()
        If m_blnPrinterChanged Then
            Printer.ResetPrinterToPreviousWindowsDefault()
            m_blnPrinterChanged = False
        End If
    End Sub

    ''' <summary>
    ''' Where the latest message ends in the text as displayed, or -1 when nothing is to be cut.
    ''' A cut point with no text before it is passed over, so something is always left to print.
    ''' </summary>
    Private Function CutPosition(ByVal strText As String) As Integer
        Dim intCut As Integer = -1
        If Not PfTOptions.ProcessAppendedMessages Then
            For Each rgx As System.Text.RegularExpressions.Regex In rgxSeparators
                Dim m As System.Text.RegularExpressions.Match = rgx.Match(strText)
                Do While m.Success
                    If HasTextBefore(strText, m.Index) Then
                        intCut = EarlierCut(intCut, m.Index)
                        Exit Do
                    End If
                    m = m.NextMatch()
                Loop
            Next
        End If

        If dsDiscardPoints IsNot Nothing Then
            For Each dpRow As DiscardPoints.DiscardPointsRow In dsDiscardPoints._DiscardPoints
                If dpRow.IsNull("Active") OrElse dpRow.IsNull("Text") Then Continue For
                If Not dpRow.Active OrElse String.IsNullOrEmpty(dpRow.Text) Then Continue For
                ' A discard point marking a separate message is an appended message like any other.
                If PfTOptions.ProcessAppendedMessages AndAlso Not dpRow.IsMarksSeparateMessageNull AndAlso dpRow.MarksSeparateMessage Then Continue For
                Dim intFound As Integer = strText.IndexOf(dpRow.Text, StringComparison.Ordinal)
                Do While intFound >= 0
                    If HasTextBefore(strText, intFound) Then
                        intCut = EarlierCut(intCut, intFound)
                        Exit Do
                    End If
                    intFound = strText.IndexOf(dpRow.Text, intFound + 1, StringComparison.Ordinal)
                Loop
            Next
        End If
        Return intCut
    End Function

    Private Shared Function HasTextBefore(ByVal strText As String, ByVal intPosition As Integer) As Boolean
        Return strText.Substring(0, intPosition).Trim().Length > 0
    End Function

    Private Shared Function EarlierCut(ByVal intCut As Integer, ByVal intFound As Integer) As Integer
        If intCut < 0 OrElse intFound < intCut Then Return intFound
        Return intCut
    End Function

    ''' <summary>
    ''' The cut in the HTML: the text as displayed is searched as in a plain body, and the place
    ''' found is taken back to the element that starts it in the HTML.
    ''' </summary>
    Private Function HtmlCutPosition(ByVal strHtml As String) As Integer
        Dim lstPositions As New List(Of Integer)
        Dim strText As String = TextAsDisplayed(strHtml, lstPositions)
        Dim intCut As Integer = CutPosition(strText)
        If intCut < 0 Then Return -1

        ' A cut at the start of a line goes back to the tag that began the line.
        Dim intHtmlCut As Integer
        If intCut > 0 AndAlso strText(intCut - 1) = vbLf Then
            intHtmlCut = lstPositions(intCut - 1)
        Else
            intHtmlCut = lstPositions(intCut)
        End If

        ' Elements opened just before the cut (a divider's div, a paragraph) go with the cut, so
        ' no empty bordered box is left at the end of the printout.
        Dim rgxOpenTagAtEnd As New System.Text.RegularExpressions.Regex("<([A-Za-z][\w:]*)[^>]*>\s*$")
        Do
            Dim m As System.Text.RegularExpressions.Match = rgxOpenTagAtEnd.Match(strHtml.Substring(0, intHtmlCut))
            If Not m.Success Then Exit Do
            Dim strName As String = m.Groups(1).Value.ToLower
            If strName = "body" OrElse strName = "html" OrElse strName = "head" Then Exit Do
            intHtmlCut = m.Index
        Loop
        Return intHtmlCut
    End Function

    ''' <summary>
    ''' The text of the HTML body as displayed: tags, comments, styles and scripts taken out,
    ''' entities decoded, a new line for each line-starting element and a line of underscores for
    ''' a horizontal rule (as Outlook writes it in plain text). lstPositions receives, for each
    ''' character, where in the HTML it comes from.
    ''' </summary>
    Private Shared Function TextAsDisplayed(ByVal strHtml As String, ByVal lstPositions As List(Of Integer)) As String
        Dim sbText As New System.Text.StringBuilder
        Dim i As Integer = strHtml.IndexOf("<body", StringComparison.OrdinalIgnoreCase)
        If i < 0 Then i = 0

        Do While i < strHtml.Length
            Dim c As Char = strHtml(i)
            If c = "<"c Then
                If String.CompareOrdinal(strHtml, i, "<!--", 0, 4) = 0 Then
                    Dim intCommentEnd As Integer = strHtml.IndexOf("-->", i + 4, StringComparison.Ordinal)
                    i = If(intCommentEnd < 0, strHtml.Length, intCommentEnd + 3)
                    Continue Do
                End If
                Dim intTagEnd As Integer = strHtml.IndexOf(">"c, i)
                If intTagEnd < 0 Then Exit Do
                Dim mTag As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(strHtml.Substring(i, intTagEnd - i + 1), "^</?([A-Za-z][\w:]*)")
                Dim strName As String = mTag.Groups(1).Value.ToLower
                If (strName = "style" OrElse strName = "script") AndAlso strHtml(i + 1) <> "/"c Then
                    Dim intClose As Integer = strHtml.IndexOf("</" & strName, intTagEnd, StringComparison.OrdinalIgnoreCase)
                    i = If(intClose < 0, strHtml.Length, intClose)
                    Continue Do
                ElseIf strName = "hr" Then
                    AppendText(sbText, lstPositions, vbLf & New String("_"c, 32) & vbLf, i)
                ElseIf strName = "td" OrElse strName = "th" Then
                    AppendText(sbText, lstPositions, " ", i)
                ElseIf Array.IndexOf(strLineTags, strName) >= 0 Then
                    AppendText(sbText, lstPositions, vbLf, i)
                End If
                i = intTagEnd + 1
            ElseIf c = "&"c Then
                Dim intSemicolon As Integer = strHtml.IndexOf(";"c, i)
                If intSemicolon > i AndAlso intSemicolon - i <= 10 Then
                    AppendText(sbText, lstPositions, System.Net.WebUtility.HtmlDecode(strHtml.Substring(i, intSemicolon - i + 1)), i)
                    i = intSemicolon + 1
                Else
                    AppendText(sbText, lstPositions, c, i)
                    i += 1
                End If
            Else
                ' Line breaks in the HTML source display as spaces.
                If c = vbCr OrElse c = vbLf OrElse c = vbTab Then c = " "c
                AppendText(sbText, lstPositions, c, i)
                i += 1
            End If
        Loop
        Return sbText.ToString
    End Function

    Private Shared Sub AppendText(ByVal sbText As System.Text.StringBuilder, ByVal lstPositions As List(Of Integer), ByVal strText As String, ByVal intHtmlPosition As Integer)
        sbText.Append(strText)
        For intChar As Integer = 1 To strText.Length
            lstPositions.Add(intHtmlPosition)
        Next
    End Sub

    ''' <summary>
    ''' Closes the elements left open by the cut, putting the footer inside the body, so the
    ''' trimmed HTML displays and prints as a whole page.
    ''' </summary>
    Private Shared Function CloseOpenTags(ByVal strHtml As String, ByVal strFooterHtml As String) As String
        Dim lstOpen As New List(Of String)
        For Each m As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(strHtml, "<!--.*?-->|<(/?)([A-Za-z][\w:]*)[^>]*?(/?)>", System.Text.RegularExpressions.RegexOptions.Singleline)
            If m.Value.StartsWith("<!--") Then Continue For
            Dim strName As String = m.Groups(2).Value.ToLower
            If m.Groups(1).Value = "/" Then
                Dim intOpen As Integer = lstOpen.LastIndexOf(strName)
                If intOpen >= 0 Then lstOpen.RemoveRange(intOpen, lstOpen.Count - intOpen)
            ElseIf m.Groups(3).Value = String.Empty AndAlso Array.IndexOf(strVoidTags, strName) < 0 Then
                lstOpen.Add(strName)
            End If
        Next

        Dim sbHtml As New System.Text.StringBuilder(strHtml)
        Dim blnFooterAdded As Boolean
        For intOpen As Integer = lstOpen.Count - 1 To 0 Step -1
            If Not blnFooterAdded AndAlso (lstOpen(intOpen) = "body" OrElse lstOpen(intOpen) = "html") Then
                sbHtml.Append(strFooterHtml)
                blnFooterAdded = True
            End If
            sbHtml.Append("</" & lstOpen(intOpen) & ">")
        Next
        If Not blnFooterAdded Then sbHtml.Append(strFooterHtml)
        Return sbHtml.ToString
    End Function

    ''' <summary>
    ''' The explanation printed below a trimmed message, or the company's own footer when one is
    ''' set. Empty when the footer option is off.
    ''' </summary>
    Private Function FooterText() As String
        If Not m_blnPrintFooter Then Return String.Empty
        If Not String.IsNullOrEmpty(m_strCustomFooter) Then Return m_strCustomFooter
        Return Info.ProductName & " printed just the latest message of this email. Earlier messages appended below it and text such as disclaimers were left out to save paper and ink."
    End Function

    Private Shared Function FooterHtml(ByVal strFooter As String) As String
        If String.IsNullOrEmpty(strFooter) Then Return String.Empty
        Return "<p style=""font-size:9pt;color:#808080"">" & System.Net.WebUtility.HtmlEncode(strFooter).Replace(vbCrLf, "<br>").Replace(vbLf, "<br>") & "</p>"
    End Function
#End Region

End Class
