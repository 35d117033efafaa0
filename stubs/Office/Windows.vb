' Stand-in for Outlook's windows (Microsoft.Office.Interop.Outlook): the Explorer (main window:
' folders, the current folder's items, selection) and the Inspector (one item's window; compose
' mode with To/Cc/Subject/Body and Send), built with WinForms. Stand-in only: each window's Form,
' its RibbonArea (a panel where add-ins put their tabs, groups and buttons) and its FileMenu
' (Outlook's File menu with "Print" and "Quick Print", named by their idMso "FilePrint" and "FilePrintQuick"; add-ins may insert items, e.g. before
' "Print"). Each form has KeyPreview: a Ctrl+key press goes to Application.ShortcutPressed.

Namespace Microsoft.Office.Interop.Outlook

    ''' <summary>Stand-in only: the form of an Explorer or Inspector window.</summary>
    Public Class OutlookWindowForm
        Inherits Form

        Friend ReadOnly MenuBar As MenuStrip

        Friend Sub New(app As Application, window As Object, title As String, content As Control)
            Me.app = app
            Me.window = window
            Text = title
            Size = New Size(900, 640)
            KeyPreview = True
            MenuBar = New MenuStrip() With {.Dock = DockStyle.Top}
            FileMenu = New ToolStripMenuItem("File")
            FileMenu.DropDownItems.Add(New ToolStripMenuItem("Print", Nothing, Sub() app.RunCommand("FilePrint", window)) With {.Name = "FilePrint"})
            FileMenu.DropDownItems.Add(New ToolStripMenuItem("Quick Print", Nothing, Sub() app.RunCommand("FilePrintQuick", window)) With {.Name = "FilePrintQuick"})
            MenuBar.Items.Add(FileMenu)
            RibbonArea = New Panel() With {.Dock = DockStyle.Top, .Height = 100, .BorderStyle = BorderStyle.FixedSingle}
            content.Dock = DockStyle.Fill
            ' Docking goes from the last added: menu at the very top, then the ribbon, then the content.
            Controls.Add(content)
            Controls.Add(RibbonArea)
            Controls.Add(MenuBar)
            MainMenuStrip = MenuBar
            ' Mono leaves a window disabled when a modal dialog ends by hiding itself, and drops the
            ' activation (WM_ACTIVATE, &H6, with WA_ACTIVE, 1) it got meanwhile, so it takes no keys. Windows
            ' enables the owner again and makes it the active window, as the add-in's dialogs expect: once
            ' no dialog is shown, enable it and, where it is the active window, hand it that activation again.
            Dim enabler As New System.Windows.Forms.Timer With {.Interval = 250, .Enabled = True}
            AddHandler enabler.Tick, Sub() If Not Enabled AndAlso Not System.Windows.Forms.Application.OpenForms.Cast(Of Form).Any(Function(f) f.Modal AndAlso f.Visible) Then Enabled = True : If ActiveForm Is Me Then WndProc(Message.Create(Handle, &H6, New IntPtr(1), IntPtr.Zero))
            AddHandler Disposed, Sub() enabler.Dispose()
            AddHandler Shown, Sub() app.WindowActivated(window)
            AddHandler Activated, Sub() app.WindowActivated(window)
            AddHandler KeyDown,
                Sub(sender As Object, e As KeyEventArgs)
                    If Not e.Control OrElse e.Alt Then Exit Sub
                    Dim key As String = Nothing
                    If e.KeyCode >= Keys.A AndAlso e.KeyCode <= Keys.Z Then key = e.KeyCode.ToString()
                    If e.KeyCode >= Keys.D0 AndAlso e.KeyCode <= Keys.D9 Then key = ChrW(AscW("0"c) + (e.KeyCode - Keys.D0))
                    If key Is Nothing Then Exit Sub
                    If app.HandleShortcut("Ctrl+" & key, window) Then
                        e.Handled = True
                        e.SuppressKeyPress = True
                    End If
                End Sub
        End Sub

        ''' <summary>Activates the window; it also becomes Outlook's active window (Activate events),
        ''' which Xvfb without a window manager would not report.</summary>
        Public Shadows Sub Activate()
            MyBase.Activate()
            app.WindowActivated(window)
        End Sub

        Private ReadOnly app As Application
        Private ReadOnly window As Object

        ''' <summary>Stand-in only: where add-ins put their ribbon controls.</summary>
        Public ReadOnly Property RibbonArea As Control
        ''' <summary>Stand-in only: Outlook's File menu (items "Print" and "Quick Print").</summary>
        Public ReadOnly Property FileMenu As ToolStripMenuItem

    End Class

    Public Class Explorer

        Public Event Activate()
        Public Event Deactivate()
        Public Event FolderSwitch()
        Public Event SelectionChange()
        Public Event Close()

        Private ReadOnly app As Application
        Private currentFolderValue As MAPIFolder
        Private ReadOnly selected As New List(Of Object)
        Private ReadOnly folderTree As TreeView
        Private ReadOnly itemList As ListView
        Private ReadOnly commandBarsValue As New Microsoft.Office.Core.CommandBars()
        Private syncing As Boolean

        Friend Sub New(app As Application, folder As MAPIFolder)
            Me.app = app
            folderTree = New TreeView() With {.HideSelection = False}
            For Each f In app.Session.AllFolders
                folderTree.Nodes.Add(New TreeNode(f.Name) With {.Tag = f})
            Next
            itemList = New ListView() With {.View = View.Details, .FullRowSelect = True, .MultiSelect = True, .HideSelection = False}
            itemList.Columns.Add("From", 220)
            itemList.Columns.Add("Subject", 380)
            itemList.Columns.Add("Received", 160)
            Dim split As New SplitContainer()
            split.Panel1.Controls.Add(folderTree)
            folderTree.Dock = DockStyle.Fill
            split.Panel2.Controls.Add(itemList)
            itemList.Dock = DockStyle.Fill
            Form = New OutlookWindowForm(app, Me, "Inbox - Outlook", split)
            Form.MenuBar.Items.Add(New ToolStripMenuItem("New Email", Nothing, Sub() CType(app.CreateItem(OlItemType.olMailItem), MailItem).Display()) With {.Name = "New Email"})
            Form.MenuBar.Items.Add(New ToolStripMenuItem("Send/Receive", Nothing, Sub() app.Session.SendAndReceive(False)) With {.Name = "Send/Receive"})
            split.SplitterDistance = 180

            AddHandler folderTree.AfterSelect, Sub(sender, e) If e.Node IsNot Nothing AndAlso e.Node.Tag IsNot currentFolderValue Then CurrentFolder = CType(e.Node.Tag, MAPIFolder)
            AddHandler itemList.SelectedIndexChanged,
                Sub(sender, e)
                    If syncing Then Exit Sub
                    selected.Clear()
                    For Each row As ListViewItem In itemList.SelectedItems
                        selected.Add(row.Tag)
                    Next
                    RaiseEvent SelectionChange()
                End Sub
            AddHandler itemList.ItemActivate,
                Sub(sender, e)
                    For Each row As ListViewItem In itemList.SelectedItems
                        Dim mail = TryCast(row.Tag, MailItem)
                        If mail IsNot Nothing Then mail.Display()
                    Next
                End Sub
            AddHandler Form.FormClosing,
                Sub(sender, e)
                    IsClosing = True
                    For Each inspector As Inspector In app.Inspectors
                        inspector.CloseWindow()
                    Next
                End Sub
            AddHandler Form.FormClosed,
                Sub(sender, e)
                    RaiseEvent Close()
                    app.ExplorerClosed(Me)
                End Sub
            ShowFolder(folder)
        End Sub

        ''' <summary>Stand-in only: the Explorer's window.</summary>
        Public ReadOnly Property Form As OutlookWindowForm

        ''' <summary>Stand-in only: the window's ribbon panel (as Form.RibbonArea).</summary>
        Public ReadOnly Property RibbonArea As Control
            Get
                Return Form.RibbonArea
            End Get
        End Property

        ''' <summary>Stand-in only: the window's File menu (as Form.FileMenu).</summary>
        Public ReadOnly Property FileMenu As ToolStripMenuItem
            Get
                Return Form.FileMenu
            End Get
        End Property

        ''' <summary>The folder shown; setting it switches folder (FolderSwitch).</summary>
        Public Property CurrentFolder As MAPIFolder
            Get
                Return currentFolderValue
            End Get
            Set(value As MAPIFolder)
                If value Is currentFolderValue Then Exit Property
                ShowFolder(value)
                RaiseEvent FolderSwitch()
            End Set
        End Property

        ''' <summary>The current view's name.</summary>
        Public ReadOnly Property CurrentView As Object
            Get
                Return "Compact"
            End Get
        End Property

        ''' <summary>The selected items of the current folder, in list order.</summary>
        Public ReadOnly Property Selection As Selection
            Get
                Return New Selection(selected)
            End Get
        End Property

        Public ReadOnly Property CommandBars As Microsoft.Office.Core.CommandBars
            Get
                Return commandBarsValue
            End Get
        End Property

        Public Sub ClearSelection()
            selected.Clear()
            SyncListSelection()
            RaiseEvent SelectionChange()
        End Sub

        ''' <summary>Adds an item of the current folder to the selection.</summary>
        Public Sub AddToSelection(Item As Object)
            If Not currentFolderValue.ItemsSnapshot.Contains(Item) Then Throw New ArgumentException("The item is not in the current folder.", NameOf(Item))
            If Not selected.Contains(Item) Then selected.Add(Item)
            SyncListSelection()
            RaiseEvent SelectionChange()
        End Sub

        Friend Sub RaiseActivate()
            RaiseEvent Activate()
        End Sub

        Friend Sub RaiseDeactivate()
            RaiseEvent Deactivate()
        End Sub

        ' Set while the window closes (its Inspectors close first and do not reactivate it).
        Friend IsClosing As Boolean

        Private Sub ShowFolder(folder As MAPIFolder)
            If currentFolderValue IsNot Nothing Then RemoveHandler currentFolderValue.Changed, AddressOf FillList
            currentFolderValue = folder
            AddHandler folder.Changed, AddressOf FillList
            selected.Clear()
            Form.Text = folder.Name & " - Outlook"
            For Each node As TreeNode In folderTree.Nodes
                If node.Tag Is folder Then folderTree.SelectedNode = node
            Next
            FillList()
        End Sub

        ' Lists the folder's items (unread in bold); the selection keeps the items still there.
        Private Sub FillList()
            Dim items = currentFolderValue.ItemsSnapshot
            selected.RemoveAll(Function(i) Not items.Contains(i))
            syncing = True
            itemList.BeginUpdate()
            itemList.Items.Clear()
            For Each item In items
                Dim stored = DirectCast(item, IStoredItem)
                Dim row As New ListViewItem({stored.ListFrom, stored.ListSubject, If(stored.ListDate = Date.MinValue, "", stored.ListDate.ToString("g"))}) With {.Tag = item}
                If stored.IsUnread Then row.Font = New Font(itemList.Font, FontStyle.Bold)
                itemList.Items.Add(row)
            Next
            itemList.EndUpdate()
            syncing = False
            SyncListSelection()
        End Sub

        Private Sub SyncListSelection()
            syncing = True
            For Each row As ListViewItem In itemList.Items
                row.Selected = selected.Contains(row.Tag)
            Next
            syncing = False
        End Sub

    End Class

    Public Class Inspector

        Public Event Activate()
        Public Event Deactivate()
        Public Event Close()

        Private ReadOnly app As Application
        Private ReadOnly item As MailItem
        Private formValue As OutlookWindowForm
        Private attachmentBox As ListBox

        Friend Sub New(app As Application, item As MailItem)
            Me.app = app
            Me.item = item
        End Sub

        Public ReadOnly Property CurrentItem As Object
            Get
                Return item
            End Get
        End Property

        ''' <summary>A Word document holding the mail as displayed (its body as text).</summary>
        Public ReadOnly Property WordEditor As Object
            Get
                Return Microsoft.Office.Interop.Word.Document.FromText(item.Body)
            End Get
        End Property

        ''' <summary>Stand-in only: the Inspector's window; Nothing until it is displayed.</summary>
        Public ReadOnly Property Form As OutlookWindowForm
            Get
                Return formValue
            End Get
        End Property

        ''' <summary>Stand-in only: the window's ribbon panel (as Form.RibbonArea).</summary>
        Public ReadOnly Property RibbonArea As Control
            Get
                Return formValue?.RibbonArea
            End Get
        End Property

        ''' <summary>Stand-in only: the window's File menu (as Form.FileMenu).</summary>
        Public ReadOnly Property FileMenu As ToolStripMenuItem
            Get
                Return formValue?.FileMenu
            End Get
        End Property

        ''' <summary>Opens the item's window (NewInspector is raised before it shows); an open one is activated.</summary>
        Public Sub Display(Optional Modal As Object = False)
            If formValue IsNot Nothing Then
                formValue.Activate()
                Exit Sub
            End If
            formValue = BuildForm()
            AddHandler formValue.FormClosing, Sub(sender, e) app.InspectorClosing(Me)
            AddHandler formValue.FormClosed,
                Sub(sender, e)
                    formValue = Nothing
                    RaiseEvent Close()
                    app.InspectorClosed(Me)
                End Sub
            app.InspectorOpened(Me)
            If item.Sent Then item.MarkRead()
            If CBool(Modal) Then formValue.ShowDialog() Else formValue.Show()
        End Sub

        Friend Sub RaiseActivate()
            RaiseEvent Activate()
        End Sub

        Friend Sub RaiseDeactivate()
            RaiseEvent Deactivate()
        End Sub

        Friend Sub CloseWindow()
            If formValue IsNot Nothing Then formValue.Close()
        End Sub

        ' The attachments listed in the window: not the pictures shown inside the body.
        Private Function ShownAttachments() As List(Of Attachment)
            Return item.Attachments.Cast(Of Attachment)().Where(Function(a) Not a.IsInline).ToList()
        End Function

        ' Outlook's "PrintAttach": prints the attachment selected in the window (else the first one).
        Friend Sub PrintSelectedAttachment()
            Dim shown = ShownAttachments()
            If shown.Count = 0 Then Exit Sub
            Dim attachment = shown(If(attachmentBox IsNot Nothing AndAlso attachmentBox.SelectedIndex >= 0, attachmentBox.SelectedIndex, 0))
            Dim text As String
            If attachment.MimeType.StartsWith("text/", StringComparison.OrdinalIgnoreCase) Then
                text = System.Text.Encoding.UTF8.GetString(attachment.Bytes)
            Else
                text = String.Format("{0} ({1}, {2} bytes)", attachment.FileName, attachment.MimeType, attachment.Bytes.Length)
            End If
            Dim header As New List(Of KeyValuePair(Of String, String))
            header.Add(New KeyValuePair(Of String, String)("Attachment:", attachment.DisplayName))
            MemoPrinter.Print(attachment.DisplayName, app.UserName, header, text)
        End Sub

        Private Function BuildForm() As OutlookWindowForm
            Dim content As New Panel()
            Dim body As New TextBox() With {.Multiline = True, .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill, .Text = item.Body.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf),
                                            .ReadOnly = item.Sent, .Font = New Font(FontFamily.GenericSansSerif, 10)}
            content.Controls.Add(body)
            If ShownAttachments().Count > 0 Then
                attachmentBox = New ListBox() With {.Dock = DockStyle.Top, .Height = 48}
                For Each attachment In ShownAttachments()
                    attachmentBox.Items.Add(attachment.DisplayName)
                Next
                Dim menu As New ContextMenuStrip()
                menu.Items.Add("Quick Print", Nothing, Sub() app.RunCommand("PrintAttach", Me))
                attachmentBox.ContextMenuStrip = menu
                content.Controls.Add(attachmentBox)
            End If
            Dim header As New TableLayoutPanel() With {.Dock = DockStyle.Top, .ColumnCount = 2, .AutoSize = True}
            header.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 80))
            header.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
            content.Controls.Add(header)
            If Not item.Sent Then
                Dim toBox = AddField(header, "To", item.To, True)
                Dim ccBox = AddField(header, "Cc", item.CC, True)
                Dim subjectBox = AddField(header, "Subject", item.Subject, True)
                Dim send As New Button() With {.Text = "Send", .Dock = DockStyle.Left, .Width = 80}
                AddHandler send.Click,
                    Sub(sender, e)
                        item.To = toBox.Text
                        item.CC = ccBox.Text
                        item.Subject = subjectBox.Text
                        If body.Text <> item.Body Then item.Body = body.Text
                        item.Send()
                    End Sub
                Dim sendBar As New Panel() With {.Dock = DockStyle.Top, .Height = 32}
                sendBar.Controls.Add(send)
                content.Controls.Add(sendBar)
            Else
                AddField(header, "From", item.SentOnBehalfOfName, False)
                AddField(header, "Sent", item.SentOn.ToString("D") & " " & item.SentOn.ToString("t"), False)
                AddField(header, "To", item.To, False)
                If item.CC <> String.Empty Then AddField(header, "Cc", item.CC, False)
                AddField(header, "Subject", item.Subject, False)
            End If
            Dim title = If(item.Subject = String.Empty, If(Not item.Sent, "Untitled - Message", "(no subject)"), item.Subject)
            Return New OutlookWindowForm(app, Me, title & " - Message", content)
        End Function

        Private Shared Function AddField(header As TableLayoutPanel, caption As String, value As String, editable As Boolean) As Control
            header.Controls.Add(New Label() With {.Text = caption, .AutoSize = True, .Font = New Font(FontFamily.GenericSansSerif, 9, FontStyle.Bold)})
            Dim field As Control
            If editable Then
                field = New TextBox() With {.Text = value, .Dock = DockStyle.Fill}
            Else
                field = New Label() With {.Text = value, .AutoSize = True}
            End If
            header.Controls.Add(field)
            Return field
        End Function

    End Class

End Namespace
