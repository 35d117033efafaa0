' Stand-in for Outlook's object model (Microsoft.Office.Interop.Outlook): MailItem, ReportItem,
' Attachments, Attachment and PropertyAccessor. Each saved item is one .eml file in its folder,
' read and written with MimeKit (header fields Outlook keeps outside the message: see Application.vb).
Imports MimeKit

Namespace Microsoft.Office.Interop.Outlook

    Public Class MailItem
        Implements IStoredItem

        Private ReadOnly app As Application
        Private ReadOnly message As MimeMessage
        Private plainBody As String = String.Empty
        Private htmlText As String
        Private format As OlBodyFormat = OlBodyFormat.olFormatPlain
        Private ReadOnly attachmentList As Attachments
        Private unreadFlag As Boolean
        Private isSent As Boolean
        Private savedFlag As Boolean
        Private isDeleted As Boolean
        Private inspectorObject As Inspector
        Private Property FilePath As String Implements IStoredItem.FilePath
        Private Property Folder As MAPIFolder Implements IStoredItem.Folder

        ' A new, unsent mail (Application.CreateItem).
        Friend Sub New(app As Application)
            Me.app = app
            message = New MimeMessage()
            attachmentList = New Attachments(Me)
            savedFlag = False
        End Sub

        ' A mail read from its .eml file.
        Friend Sub New(app As Application, message As MimeMessage, filePath As String)
            Me.app = app
            Me.message = message
            Me.FilePath = filePath
            attachmentList = New Attachments(Me)
            If message.HtmlBody IsNot Nothing Then
                format = OlBodyFormat.olFormatHTML
                htmlText = message.HtmlBody
                plainBody = If(message.TextBody, HtmlToPlainText(htmlText))
            Else
                plainBody = If(message.TextBody, String.Empty)
            End If
            For Each part In message.BodyParts
                Dim text = TryCast(part, TextPart)
                If text IsNot Nothing AndAlso Not text.IsAttachment AndAlso (text.IsPlain OrElse text.IsHtml) Then Continue For
                attachmentList.Load(part)
            Next
            unreadFlag = message.Headers("X-Unread") = "1"
            isSent = message.Headers("X-Unsent") <> "1"
            savedFlag = True
        End Sub

        Public Property Subject As String
            Get
                Return If(message.Subject, String.Empty)
            End Get
            Set(value As String)
                message.Subject = value
                savedFlag = False
            End Set
        End Property

        ''' <summary>The plain text of the body (an HTML body as text).</summary>
        Public Property Body As String
            Get
                Return plainBody
            End Get
            Set(value As String)
                plainBody = If(value, String.Empty)
                If format = OlBodyFormat.olFormatHTML Then htmlText = PlainTextToHtml(plainBody)
                savedFlag = False
            End Set
        End Property

        ''' <summary>The HTML body; setting it makes the mail HTML and its Body the HTML's text.</summary>
        Public Property HTMLBody As String
            Get
                Return If(format = OlBodyFormat.olFormatHTML, htmlText, PlainTextToHtml(plainBody))
            End Get
            Set(value As String)
                htmlText = If(value, String.Empty)
                plainBody = HtmlToPlainText(htmlText)
                format = OlBodyFormat.olFormatHTML
                savedFlag = False
            End Set
        End Property

        Public Property BodyFormat As OlBodyFormat
            Get
                Return format
            End Get
            Set(value As OlBodyFormat)
                If value = OlBodyFormat.olFormatHTML AndAlso format <> OlBodyFormat.olFormatHTML Then htmlText = PlainTextToHtml(plainBody)
                format = value
                savedFlag = False
            End Set
        End Property

        ''' <summary>The name of who sent it (Sender, else From); empty for an unsent mail.</summary>
        Public ReadOnly Property SenderName As String
            Get
                If message.Sender IsNot Nothing Then Return DisplayName(message.Sender)
                Dim from = message.From.Mailboxes.FirstOrDefault()
                Return If(from Is Nothing, String.Empty, DisplayName(from))
            End Get
        End Property

        ''' <summary>The name in From (whom it was sent for); empty for an unsent mail.</summary>
        Public ReadOnly Property SentOnBehalfOfName As String
            Get
                Dim from = message.From.Mailboxes.FirstOrDefault()
                Return If(from Is Nothing, String.Empty, DisplayName(from))
            End Get
        End Property

        ''' <summary>When it was sent; 1 January 4501 for an unsent mail, as Outlook gives.</summary>
        Public ReadOnly Property SentOn As Date
            Get
                If Not isSent Then Return New Date(4501, 1, 1)
                Return message.Date.LocalDateTime
            End Get
        End Property

        Public Property [To] As String
            Get
                Return AddressText(message.To)
            End Get
            Set(value As String)
                SetAddresses(message.To, value)
            End Set
        End Property

        Public Property CC As String
            Get
                Return AddressText(message.Cc)
            End Get
            Set(value As String)
                SetAddresses(message.Cc, value)
            End Set
        End Property

        Public Property BCC As String
            Get
                Return AddressText(message.Bcc)
            End Get
            Set(value As String)
                SetAddresses(message.Bcc, value)
            End Set
        End Property

        ''' <summary>Folder name and file name of the saved item; empty until the item is saved.</summary>
        Public ReadOnly Property EntryID As String
            Get
                ' Outlook gives a long hexadecimal store ID here, but this stub gives the folder
                ' name, a slash and the .eml file name. The value changes whenever the item gets a
                ' new file, as Send gives it one in Sent Items.
                If FilePath Is Nothing Then Return String.Empty
                Return Folder.Name & "/" & System.IO.Path.GetFileName(FilePath)
            End Get
        End Property

        Public ReadOnly Property Saved As Boolean
            Get
                Return savedFlag
            End Get
        End Property

        Public Property UnRead As Boolean
            Get
                Return unreadFlag
            End Get
            Set(value As Boolean)
                unreadFlag = value
                savedFlag = False
            End Set
        End Property

        ''' <summary>From the X-Message-Flag header: none = olNoFlag, "Completed" = olFlagComplete, other text = olFlagMarked.</summary>
        Public ReadOnly Property FlagStatus As OlFlagStatus
            Get
                ' In this stub FlagStatus can only be read, and it follows only the X-Message-Flag
                ' header of the file; in Outlook the property can also be set.
                Dim flag = message.Headers("X-Message-Flag")
                If flag Is Nothing Then Return OlFlagStatus.olNoFlag
                Return If(flag.Trim().Equals("Completed", StringComparison.OrdinalIgnoreCase), OlFlagStatus.olFlagComplete, OlFlagStatus.olFlagMarked)
            End Get
        End Property

        ''' <summary>From the Importance header ("high", "low"; else normal).</summary>
        Public ReadOnly Property Importance As OlImportance
            Get
                ' In this stub Importance can only be read; in Outlook it can also be set.
                Select Case If(message.Headers("Importance"), String.Empty).Trim().ToLowerInvariant()
                    Case "high" : Return OlImportance.olImportanceHigh
                    Case "low" : Return OlImportance.olImportanceLow
                    Case Else : Return OlImportance.olImportanceNormal
                End Select
            End Get
        End Property

        ''' <summary>The follow-up flag's start date (X-Task-Start-Date header); 1 January 4501 when none, as Outlook gives.</summary>
        Public ReadOnly Property TaskStartDate As Date
            Get
                ' In this stub TaskStartDate can only be read; in Outlook it can also be set.
                Return HeaderDate("X-Task-Start-Date")
            End Get
        End Property

        ''' <summary>The follow-up flag's due date (Reply-By header); 1 January 4501 when none, as Outlook gives.</summary>
        Public ReadOnly Property TaskDueDate As Date
            Get
                ' In this stub TaskDueDate can only be read; in Outlook it can also be set.
                Return HeaderDate("Reply-By")
            End Get
        End Property

        Private Function HeaderDate(field As String) As Date
            Dim value = message.Headers(field)
            Dim parsed As DateTimeOffset
            If value IsNot Nothing AndAlso MimeKit.Utils.DateUtils.TryParse(value, parsed) Then Return parsed.LocalDateTime.Date
            Return New Date(4501, 1, 1)
        End Function

        ''' <summary>The Keywords header; empty when none.</summary>
        Public ReadOnly Property Categories As String
            Get
                ' In this stub Categories can only be read; in Outlook it can also be set.
                Return If(message.Headers("Keywords"), String.Empty)
            End Get
        End Property

        Public ReadOnly Property Attachments As Attachments
            Get
                Return attachmentList
            End Get
        End Property

        Public ReadOnly Property GetInspector As Inspector
            Get
                If inspectorObject Is Nothing Then inspectorObject = New Inspector(app, Me)
                Return inspectorObject
            End Get
        End Property

        ''' <summary>A duplicate in the same folder (Drafts for an item not saved yet), saved; ItemAdd is raised there later (not if deleted first).</summary>
        Public Function Copy() As Object
            Dim duplicate = New MailItem(app, BuildMessage(), Nothing)
            duplicate.Folder = If(Folder, app.Session.GetDefaultFolder(OlDefaultFolders.olFolderDrafts))
            duplicate.Save()
            Return duplicate
        End Function

        ''' <summary>Writes the item to its .eml file (a new item goes to Drafts); a deleted item is refused, as in Outlook.</summary>
        Public Sub Save()
            If isDeleted Then Throw New InvalidOperationException("The item has been moved or deleted.")
            Dim isNew = FilePath Is Nothing
            If Folder Is Nothing Then Folder = app.Session.GetDefaultFolder(OlDefaultFolders.olFolderDrafts)
            If isNew Then FilePath = StoredItems.NewFileName(Folder.Path)
            BuildMessage().WriteTo(FilePath)
            savedFlag = True
            If isNew Then Folder.AddItem(Me) Else Folder.ItemChanged()
        End Sub

        ''' <summary>Removes the item from its folder (its file is deleted) and closes its window.</summary>
        Public Sub Delete()
            If inspectorObject IsNot Nothing Then inspectorObject.CloseWindow()
            If FilePath IsNot Nothing Then
                ' Outlook's Delete moves the item to Deleted Items, but this stub deletes the .eml
                ' file outright, so the item ends up in no folder.
                isDeleted = True
                System.IO.File.Delete(FilePath)
                Folder.RemoveItem(Me)
                FilePath = Nothing
            End If
        End Sub

        ''' <summary>Opens the item in an Inspector window (modal when Modal is True).</summary>
        Public Sub Display(Optional Modal As Object = False)
            GetInspector.Display(Modal)
        End Sub

        ''' <summary>Raises ItemSend; unless cancelled the mail is sent from the profile's user and
        ''' filed in Sent Items (ItemAdd raised there), and its window closes.</summary>
        Public Sub Send()
            If isSent Then Throw New InvalidOperationException("The item has already been sent.")
            If app.RaiseItemSend(Me) Then Exit Sub
            ' This stub transmits nothing: Outlook hands the item to the Outbox and its transport,
            ' while here it is filed at once in Sent Items, with From replaced by the profile's
            ' user.
            If FilePath IsNot Nothing Then
                System.IO.File.Delete(FilePath)
                Folder.RemoveItem(Me)
                FilePath = Nothing
            End If
            message.From.Clear()
            message.From.Add(New MailboxAddress(app.UserName, app.UserAddress))
            message.Date = DateTimeOffset.Now
            isSent = True
            unreadFlag = False
            Folder = app.Session.GetDefaultFolder(OlDefaultFolders.olFolderSentMail)
            If inspectorObject IsNot Nothing Then inspectorObject.CloseWindow()
            Save()
        End Sub

        ''' <summary>Prints the mail in memo style (header, then body) on the current default printer.</summary>
        Public Sub PrintOut()
            Dim header As New List(Of KeyValuePair(Of String, String))
            header.Add(New KeyValuePair(Of String, String)("From:", SentOnBehalfOfName))
            If isSent Then header.Add(New KeyValuePair(Of String, String)("Sent:", SentOn.ToString("D") & " " & SentOn.ToString("t")))
            header.Add(New KeyValuePair(Of String, String)("To:", [To]))
            If CC <> String.Empty Then header.Add(New KeyValuePair(Of String, String)("Cc:", CC))
            If BCC <> String.Empty Then header.Add(New KeyValuePair(Of String, String)("Bcc:", BCC))
            header.Add(New KeyValuePair(Of String, String)("Subject:", Subject))
            If Importance <> OlImportance.olImportanceNormal Then header.Add(New KeyValuePair(Of String, String)("Importance:", If(Importance = OlImportance.olImportanceHigh, "High", "Low")))
            Dim names = attachmentList.Cast(Of Attachment)().Where(Function(a) Not a.IsInline).Select(Function(a) a.DisplayName).ToArray()
            If names.Length > 0 Then header.Add(New KeyValuePair(Of String, String)("Attachments:", String.Join("; ", names)))
            MemoPrinter.Print(Subject, app.UserName, header, plainBody)
        End Sub

        ''' <summary>False for a mail not sent yet (new, or a draft): its window is in compose mode.</summary>
        Public ReadOnly Property Sent As Boolean
            Get
                Return isSent
            End Get
        End Property

        ''' <summary>The folder holding the item; Nothing for a new item not saved yet.</summary>
        Public ReadOnly Property Parent As Object
            Get
                Return Folder
            End Get
        End Property

        Friend Sub Changed()
            savedFlag = False
        End Sub

        ' Arrived by Send/Receive: unread, written back to its file.
        Friend Sub MarkArrived()
            unreadFlag = True
            BuildMessage().WriteTo(FilePath)
        End Sub

        ' Read in a window: no longer unread. Only the read state is written to the file, so other
        ' changes not saved yet stay unsaved.
        Friend Sub MarkRead()
            If Not unreadFlag Then Exit Sub
            unreadFlag = False
            If FilePath Is Nothing Then Exit Sub
            Dim onDisk = MimeMessage.Load(FilePath)
            onDisk.Headers.Remove("X-Unread")
            onDisk.WriteTo(FilePath)
            Folder.ItemChanged()
        End Sub

        ' The message as it stands: headers, body in its format, attachments, Outlook's state headers.
        Private Function BuildMessage() As MimeMessage
            Dim builder As New BodyBuilder()
            builder.TextBody = plainBody
            If format = OlBodyFormat.olFormatHTML Then builder.HtmlBody = htmlText
            attachmentList.AddTo(builder)
            Dim result = New MimeMessage(message.Headers.Select(Function(h) h.Clone()).Where(Function(h) Not h.Field.StartsWith("Content-", StringComparison.OrdinalIgnoreCase) AndAlso
                                                                   Not h.Field.Equals("MIME-Version", StringComparison.OrdinalIgnoreCase)))
            result.Body = builder.ToMessageBody()
            result.Headers.Remove("X-Unread")
            result.Headers.Remove("X-Unsent")
            If unreadFlag Then result.Headers.Add("X-Unread", "1")
            If Not isSent Then result.Headers.Add("X-Unsent", "1")
            Return result
        End Function

        Private Sub SetAddresses(list As InternetAddressList, text As String)
            list.Clear()
            For Each part In If(text, String.Empty).Split({";"c, ","c}, StringSplitOptions.RemoveEmptyEntries)
                Dim address As InternetAddress = Nothing
                If InternetAddress.TryParse(part.Trim(), address) Then
                    list.Add(address)
                ElseIf part.Trim() <> String.Empty Then
                    list.Add(New MailboxAddress(part.Trim(), String.Empty))
                End If
            Next
            savedFlag = False
        End Sub

        Private Shared Function AddressText(list As InternetAddressList) As String
            Return String.Join("; ", list.Mailboxes.Select(Function(m) DisplayName(m)))
        End Function

        Private Shared Function DisplayName(mailbox As MailboxAddress) As String
            Return If(String.IsNullOrEmpty(mailbox.Name), mailbox.Address, mailbox.Name)
        End Function

        ' The text of an HTML body as displayed: block elements and <br> break lines, script, style
        ' and head are left out.
        Friend Shared Function HtmlToPlainText(html As String) As String
            Dim text As New System.Text.StringBuilder()
            Dim skipping As String = Nothing
            Using reader As New System.IO.StringReader(If(html, String.Empty))
                Dim tokenizer As New MimeKit.Text.HtmlTokenizer(reader)
                Dim token As MimeKit.Text.HtmlToken = Nothing
                While tokenizer.ReadNextToken(token)
                    Dim tag = TryCast(token, MimeKit.Text.HtmlTagToken)
                    If tag IsNot Nothing Then
                        Dim name = tag.Name.ToLowerInvariant()
                        If skipping IsNot Nothing Then
                            If tag.IsEndTag AndAlso name = skipping Then skipping = Nothing
                        ElseIf Not tag.IsEndTag AndAlso Not tag.IsEmptyElement AndAlso (name = "script" OrElse name = "style" OrElse name = "head") Then
                            skipping = name
                        ElseIf name = "br" OrElse ((name = "p" OrElse name = "div" OrElse name = "tr" OrElse name = "li" OrElse name = "table" OrElse name.Length = 2 AndAlso name(0) = "h"c AndAlso Char.IsDigit(name(1))) AndAlso
                                                   text.Length > 0 AndAlso Not text.ToString().EndsWith(vbCrLf)) Then
                            text.Append(vbCrLf)
                        ElseIf name = "td" AndAlso tag.IsEndTag Then
                            text.Append(vbTab)
                        End If
                    ElseIf skipping Is Nothing AndAlso TypeOf token Is MimeKit.Text.HtmlDataToken Then
                        text.Append(System.Text.RegularExpressions.Regex.Replace(DirectCast(token, MimeKit.Text.HtmlDataToken).Data, "\s+", " "))
                    End If
                End While
            End Using
            Return System.Text.RegularExpressions.Regex.Replace(text.ToString(), " *\r\n *", vbCrLf).Trim()
        End Function

        Friend Shared Function PlainTextToHtml(text As String) As String
            Return "<html><body>" & New MimeKit.Text.TextToHtml().Convert(If(text, String.Empty)) & "</body></html>"
        End Function

        Private ReadOnly Property IsUnread As Boolean Implements IStoredItem.IsUnread
            Get
                Return unreadFlag
            End Get
        End Property

        Private ReadOnly Property ListFrom As String Implements IStoredItem.ListFrom
            Get
                Return If(isSent, SentOnBehalfOfName, "[Draft] " & [To])
            End Get
        End Property

        Private ReadOnly Property ListSubject As String Implements IStoredItem.ListSubject
            Get
                Return Subject
            End Get
        End Property

        Private ReadOnly Property ListDate As Date Implements IStoredItem.ListDate
            Get
                Return If(isSent, SentOn, Date.MinValue)
            End Get
        End Property

    End Class

    ''' <summary>A delivery report (an .eml whose body is multipart/report): an item that is not a MailItem.</summary>
    Public Class ReportItem
        Implements IStoredItem

        ''' <summary>
        ''' This stub has only Subject, Body, UnRead and PrintOut of Outlook's ReportItem, with no
        ''' Save, so a change to UnRead stays in memory and is never written to the file.
        ''' </summary>
        Private ReadOnly app As Application
        Private ReadOnly message As MimeMessage
        Private unreadFlag As Boolean
        Private Property FilePath As String Implements IStoredItem.FilePath
        Private Property Folder As MAPIFolder Implements IStoredItem.Folder

        Friend Sub New(app As Application, message As MimeMessage, filePath As String)
            Me.app = app
            Me.message = message
            Me.FilePath = filePath
            unreadFlag = message.Headers("X-Unread") = "1"
        End Sub

        Public ReadOnly Property Subject As String
            Get
                Return If(message.Subject, String.Empty)
            End Get
        End Property

        ''' <summary>The report's text parts.</summary>
        Public ReadOnly Property Body As String
            Get
                Return String.Join(vbCrLf, message.BodyParts.OfType(Of TextPart)().Select(Function(t) If(t.IsHtml, MailItem.HtmlToPlainText(t.Text), t.Text)))
            End Get
        End Property

        Public Property UnRead As Boolean
            Get
                Return unreadFlag
            End Get
            Set(value As Boolean)
                unreadFlag = value
            End Set
        End Property

        ''' <summary>Prints the report in memo style on the current default printer.</summary>
        Public Sub PrintOut()
            Dim header As New List(Of KeyValuePair(Of String, String))
            header.Add(New KeyValuePair(Of String, String)("From:", String.Join("; ", message.From.Mailboxes.Select(Function(m) If(String.IsNullOrEmpty(m.Name), m.Address, m.Name)))))
            header.Add(New KeyValuePair(Of String, String)("Sent:", message.Date.LocalDateTime.ToString("D") & " " & message.Date.LocalDateTime.ToString("t")))
            header.Add(New KeyValuePair(Of String, String)("Subject:", Subject))
            MemoPrinter.Print(Subject, app.UserName, header, Body)
        End Sub

        Private ReadOnly Property IsUnread As Boolean Implements IStoredItem.IsUnread
            Get
                Return unreadFlag
            End Get
        End Property

        Private ReadOnly Property ListFrom As String Implements IStoredItem.ListFrom
            Get
                Return String.Join("; ", message.From.Mailboxes.Select(Function(m) If(String.IsNullOrEmpty(m.Name), m.Address, m.Name)))
            End Get
        End Property

        Private ReadOnly Property ListSubject As String Implements IStoredItem.ListSubject
            Get
                Return Subject
            End Get
        End Property

        Private ReadOnly Property ListDate As Date Implements IStoredItem.ListDate
            Get
                Return message.Date.LocalDateTime
            End Get
        End Property

    End Class

    Public Class Attachments
        Inherits OutlookCollection(Of Attachment)

        Private ReadOnly owner As MailItem

        Friend Sub New(owner As MailItem)
            MyBase.New(New List(Of Attachment))
            Me.owner = owner
        End Sub

        ''' <summary>Attaches a file by value (Source is its path); DisplayName defaults to the file name.</summary>
        Public Function Add(Source As Object, Optional Type As Object = Nothing, Optional Position As Object = Nothing, Optional DisplayName As Object = Nothing) As Attachment
            ' This stub reads Source only as a file path and ignores Type and Position. Outlook
            ' also accepts an Outlook item as Source and attaches it as an embedded item.
            Dim path = CStr(Source)
            Dim fileName = System.IO.Path.GetFileName(path)
            Dim name = If(DisplayName Is Nothing OrElse CStr(DisplayName) = String.Empty, fileName, CStr(DisplayName))
            Dim attachment = New Attachment(fileName, name, System.IO.File.ReadAllBytes(path), MimeTypes.GetMimeType(fileName), Nothing, OlAttachmentType.olByValue)
            list.Add(attachment)
            owner.Changed()
            Return attachment
        End Function

        ' An attachment part of a loaded message.
        Friend Sub Load(entity As MimeEntity)
            Using stream As New System.IO.MemoryStream()
                Dim messagePart = TryCast(entity, MessagePart)
                If messagePart IsNot Nothing Then
                    messagePart.Message.WriteTo(stream)
                    Dim name = If(messagePart.ContentDisposition?.FileName, If(messagePart.Message.Subject, "message") & ".eml")
                    list.Add(New Attachment(name, name, stream.ToArray(), "message/rfc822", Nothing, OlAttachmentType.olEmbeddeditem))
                    Exit Sub
                End If
                Dim part = TryCast(entity, MimePart)
                If part Is Nothing OrElse part.Content Is Nothing Then Exit Sub
                part.Content.DecodeTo(stream)
                Dim fileName = If(part.FileName, If(part.ContentId, "attachment"))
                Dim inlineId = If(part.IsAttachment, Nothing, part.ContentId)
                list.Add(New Attachment(fileName, fileName, stream.ToArray(), part.ContentType.MimeType, inlineId, OlAttachmentType.olByValue))
            End Using
        End Sub

        Friend Sub AddTo(builder As BodyBuilder)
            For Each attachment In list
                attachment.AddTo(builder)
            Next
        End Sub

    End Class

    Public Class Attachment

        Private ReadOnly content As Byte()
        Private ReadOnly mimeTypeText As String
        ' The Content-ID of a picture shown inside the HTML body (an embedded attachment), else Nothing.
        Friend ReadOnly ContentId As String

        Friend Sub New(fileName As String, displayName As String, content As Byte(), contentType As String, contentId As String, type As OlAttachmentType)
            Me.FileName = fileName
            Me.DisplayName = displayName
            Me.content = content
            Me.mimeTypeText = contentType
            Me.ContentId = contentId
            Me.Type = type
            PropertyAccessor = New PropertyAccessor(Me)
        End Sub

        Public ReadOnly Property FileName As String
        Public Property DisplayName As String
        Public ReadOnly Property Type As OlAttachmentType
        Public ReadOnly Property PropertyAccessor As PropertyAccessor

        ''' <summary>Empty: attachments are stored by value, not linked to a file.</summary>
        Public ReadOnly Property PathName As String
            Get
                Return String.Empty
            End Get
        End Property

        Public Sub SaveAsFile(Path As String)
            System.IO.File.WriteAllBytes(Path, content)
        End Sub

        Friend ReadOnly Property IsInline As Boolean
            Get
                Return ContentId IsNot Nothing
            End Get
        End Property

        Friend ReadOnly Property Bytes As Byte()
            Get
                Return content
            End Get
        End Property

        Friend ReadOnly Property MimeType As String
            Get
                Return mimeTypeText
            End Get
        End Property

        Friend Sub AddTo(builder As BodyBuilder)
            If Type = OlAttachmentType.olEmbeddeditem Then
                Using stream As New System.IO.MemoryStream(content)
                    builder.Attachments.Add(New MessagePart() With {.Message = MimeMessage.Load(stream)})
                    builder.Attachments.Last().ContentDisposition = New ContentDisposition(ContentDisposition.Attachment) With {.FileName = FileName}
                End Using
            ElseIf IsInline Then
                Dim part = builder.LinkedResources.Add(FileName, content, MimeKit.ContentType.Parse(mimeTypeText))
                part.ContentId = ContentId
            Else
                builder.Attachments.Add(FileName, content, MimeKit.ContentType.Parse(mimeTypeText))
            End If
        End Sub

    End Class

    ''' <summary>The attachment's MAPI properties an embedded-attachment check reads, by their
    ''' "http://schemas.microsoft.com/mapi/proptag/0x..." names: PR_ATTACH_CONTENT_ID (0x3712001E/F,
    ''' the Content-ID of a picture shown in the HTML body), PR_ATTACH_METHOD (0x37050003: 1 by value,
    ''' 5 an attached message) and PR_ATTACH_FLAGS (0x37140003: 4 rendered in the body). A property
    ''' the attachment does not have throws, as Outlook does.</summary>
    Public Class PropertyAccessor

        Private ReadOnly attachment As Attachment

        Friend Sub New(attachment As Attachment)
            Me.attachment = attachment
        End Sub

        Public Function GetProperty(SchemaName As String) As Object
            Dim tag = SchemaName.Substring(SchemaName.LastIndexOf("/"c) + 1).ToLowerInvariant()
            Select Case tag
                Case "0x3712001e", "0x3712001f"
                    If attachment.ContentId IsNot Nothing Then Return attachment.ContentId
                Case "0x37050003"
                    Return If(attachment.Type = OlAttachmentType.olEmbeddeditem, 5, 1)
                Case "0x37140003"
                    Return If(attachment.IsInline, 4, 0)
            End Select
            Throw New System.Runtime.InteropServices.COMException("The property """ & SchemaName & """ is unknown or cannot be found.")
        End Function

    End Class

    ' Reading items from .eml files and naming new ones.
    Friend Module StoredItems

        Friend Function Load(app As Application, file As String) As Object
            Dim message = MimeMessage.Load(file)
            If message.Body IsNot Nothing AndAlso message.Body.ContentType.IsMimeType("multipart", "report") Then
                Return New ReportItem(app, message, file)
            End If
            Return New MailItem(app, message, file)
        End Function

        Friend Function NewFileName(folderPath As String) As String
            Return System.IO.Path.Combine(folderPath, Date.Now.ToString("yyyyMMdd-HHmmss-fff") & "-" & Guid.NewGuid().ToString("N").Substring(0, 8) & ".eml")
        End Function

    End Module

End Namespace
