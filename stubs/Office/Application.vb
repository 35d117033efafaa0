' Stand-in for Outlook's object model (Microsoft.Office.Interop.Outlook): the Application, the
' MAPI NameSpace with the current user, and the Explorers/Inspectors collections, as the add-in,
' the Add-in Express stand-in, the AddinUtils stand-in, the host and the tests call them.
'
' The mail profile is a folder on disk (stand-in only):
'   profile.txt    lines "Name=<user's display name>" and "Address=<user's SMTP address>"
'   Inbox\         one .eml file per mail (read and written with MimeKit)
'   Sent Items\    mails sent from this profile
'   Drafts\        mails saved before sending
'   Incoming\      the "server": mails dropped here are moved into Inbox by Send/Receive
' Missing subfolders are created. Item state Outlook keeps outside the message is kept as headers
' in the .eml: "X-Unread: 1" (unread; absent or 0 = read), "X-Unsent: 1" (a draft, not sent yet),
' "X-Message-Flag: <text>" (flagged for follow-up; "Completed" = flag completed), "Reply-By: <date>"
' (the flag's due date), "X-Task-Start-Date: <date>" (its start date), "Keywords: <categories>";
' "Importance: high|low" is the mail's own header. A mail whose body is
' multipart/report (a delivery report) is a ReportItem, anything else a MailItem.
'
' Events: on Application: Startup, Quit, NewMail, ItemSend(Item, ByRef Cancel), and the stand-in-only
' BeforeCommand(idMso, ByRef Cancel) and ShortcutPressed(shortcutText, ByRef Handled). Outlook's Quit
' method is on _Application only (a VB class cannot have a method and an event both named Quit), so
' call it through an _Application-typed reference. Explorers.NewExplorer(Explorer) (the first Explorer,
' made by Start, is not announced, as in Outlook), Inspectors.NewInspector(Inspector) (raised before
' the Inspector's form is shown); Explorer: Activate, Deactivate, FolderSwitch, SelectionChange,
' Close; Inspector: Activate, Deactivate, Close (no methods of those names); Items.ItemAdd(Item).
' Items.ItemAdd and NewMail are raised later, from the message loop (PostEvent), as Outlook does.
Namespace Microsoft.Office.Interop.Outlook

    ''' <summary>Outlook's _Application interface: the members called through it.</summary>
    Public Interface _Application
        ReadOnly Property ActiveExplorer As Explorer
        ReadOnly Property ActiveInspector As Inspector
        Function GetNamespace(Type As String) As [NameSpace]
        ReadOnly Property Session As [NameSpace]
        Function CreateItem(ItemType As OlItemType) As Object
        Sub Quit()
        ReadOnly Property Version As String
        ReadOnly Property Explorers As Explorers
        ReadOnly Property Inspectors As Inspectors
        Function ActiveWindow() As Object
    End Interface

    Public Class Application
        Implements _Application

        Public Event Startup()
        Public Event Quit()
        Public Event NewMail()
        Public Event ItemSend(Item As Object, ByRef Cancel As Boolean)
        ''' <summary>Stand-in only: raised when the user runs one of Outlook's own commands
        ''' ("FilePrint", "FilePrintQuick", "PrintAttach"); Outlook runs the command unless Cancel.</summary>
        Public Event BeforeCommand(idMso As String, ByRef Cancel As Boolean)
        ''' <summary>Stand-in only: raised for a Ctrl+key press in an Outlook window, shortcutText
        ''' like "Ctrl+1", "Ctrl+P". When not Handled, Ctrl+P runs "FilePrint".</summary>
        Public Event ShortcutPressed(shortcutText As String, ByRef Handled As Boolean)

        Friend ReadOnly ProfileFolder As String
        Friend ReadOnly UserName As String = String.Empty
        Friend ReadOnly UserAddress As String = String.Empty
        Private ReadOnly mapiNameSpace As [NameSpace]
        Private ReadOnly explorerList As New Explorers()
        Private ReadOnly inspectorList As New Inspectors()
        ' The window (Explorer or Inspector) the user last activated: where commands and shortcuts go.
        Private activeWindowValue As Object
        Private quitRaised As Boolean
        ' Events waiting for the message loop (PostEvent), in the order they happened.
        Private ReadOnly postedEvents As New Queue(Of Action)

        ''' <summary>Stand-in only: opens the mail profile folder (format at the top of this file).
        ''' No window yet: Start shows the Explorer.</summary>
        Public Sub New(profileFolder As String)
            Me.ProfileFolder = System.IO.Path.GetFullPath(profileFolder)
            System.IO.Directory.CreateDirectory(Me.ProfileFolder)
            Dim profileFile = System.IO.Path.Combine(Me.ProfileFolder, "profile.txt")
            If System.IO.File.Exists(profileFile) Then
                For Each line In System.IO.File.ReadAllLines(profileFile)
                    Dim eq = line.IndexOf("="c)
                    If eq < 0 Then Continue For
                    Dim key = line.Substring(0, eq).Trim()
                    Dim value = line.Substring(eq + 1).Trim()
                    If key.Equals("Name", StringComparison.OrdinalIgnoreCase) Then UserName = value
                    If key.Equals("Address", StringComparison.OrdinalIgnoreCase) Then UserAddress = value
                Next
            End If
            mapiNameSpace = New [NameSpace](Me)
        End Sub

        ''' <summary>Stand-in only: creates the Explorer on the Inbox, raises Startup, then shows the
        ''' Explorer's form (non-modal). The host then runs System.Windows.Forms.Application.Run(ActiveExplorer.Form).</summary>
        Public Sub Start()
            Dim explorer = New Explorer(Me, mapiNameSpace.GetDefaultFolder(OlDefaultFolders.olFolderInbox))
            explorerList.Add(explorer)
            RaiseEvent Startup()
            ' An add-in may have quit Outlook during Startup: its window, never shown, is then
            ' disposed without its Closed events, so Outlook ends here.
            If explorer.Form.IsDisposed Then ExplorerClosed(explorer) Else explorer.Form.Show()
        End Sub

        Public ReadOnly Property ActiveExplorer As Explorer Implements _Application.ActiveExplorer
            Get
                Return explorerList.LastOpen()
            End Get
        End Property

        ''' <summary>The topmost (last activated) open Inspector, Nothing when none is open.</summary>
        Public ReadOnly Property ActiveInspector As Inspector Implements _Application.ActiveInspector
            Get
                Return inspectorList.LastOpen()
            End Get
        End Property

        ''' <summary>The window (Explorer or Inspector) the user last activated; Nothing before Start.</summary>
        Public Function ActiveWindow() As Object Implements _Application.ActiveWindow
            Return activeWindowValue
        End Function

        Public Function GetNamespace(Type As String) As [NameSpace] Implements _Application.GetNamespace
            If Not String.Equals(Type, "MAPI", StringComparison.OrdinalIgnoreCase) Then
                Throw New ArgumentException("Only the MAPI namespace exists.", NameOf(Type))
            End If
            Return mapiNameSpace
        End Function

        Public ReadOnly Property Session As [NameSpace] Implements _Application.Session
            Get
                Return mapiNameSpace
            End Get
        End Property

        Public Function CreateItem(ItemType As OlItemType) As Object Implements _Application.CreateItem
            If ItemType <> OlItemType.olMailItem Then Throw New NotSupportedException("Only mail items can be created.")
            Return New MailItem(Me)
        End Function

        ''' <summary>Outlook's Quit method, called through _Application (as the add-in does): the class
        ''' itself has the Quit event. Closes Outlook's windows (the Explorer's Close, then the Quit
        ''' event) or raises Quit when none is open.</summary>
        Private Sub QuitOutlook() Implements _Application.Quit
            For Each inspector In inspectorList.ToArray()
                inspector.Form.Close()
            Next
            Dim explorer = ActiveExplorer
            If explorer IsNot Nothing Then
                explorer.Form.Close()
            Else
                RaiseQuit()
            End If
        End Sub

        Public ReadOnly Property Version As String Implements _Application.Version
            Get
                Return "16.0.0.0"
            End Get
        End Property

        Public ReadOnly Property Explorers As Explorers Implements _Application.Explorers
            Get
                Return explorerList
            End Get
        End Property

        Public ReadOnly Property Inspectors As Inspectors Implements _Application.Inspectors
            Get
                Return inspectorList
            End Get
        End Property

        ''' <summary>Stand-in only: runs one of Outlook's own commands ("FilePrint", "FilePrintQuick",
        ''' "PrintAttach") as if the user chose it in the active window (BeforeCommand first).</summary>
        Public Sub ExecuteCommand(idMso As String)
            RunCommand(idMso, activeWindowValue)
        End Sub

        ''' <summary>Stand-in only: presses a shortcut ("Ctrl+Q"...) in the active window, as a key press does.</summary>
        Public Sub PressShortcut(shortcutText As String)
            HandleShortcut(shortcutText, activeWindowValue)
        End Sub

        Friend Function HandleShortcut(shortcutText As String, window As Object) As Boolean
            Dim handled As Boolean = False
            RaiseEvent ShortcutPressed(shortcutText, handled)
            If Not handled AndAlso shortcutText = "Ctrl+P" Then
                RunCommand("FilePrint", window)
                handled = True
            End If
            Return handled
        End Function

        Friend Sub RunCommand(idMso As String, window As Object)
            Dim cancel As Boolean = False
            RaiseEvent BeforeCommand(idMso, cancel)
            If cancel Then Exit Sub
            Dim inspector = TryCast(window, Inspector)
            Select Case idMso
                Case "FilePrint", "FilePrintQuick"
                    If inspector IsNot Nothing Then
                        PrintItem(inspector.CurrentItem)
                    ElseIf ActiveExplorer IsNot Nothing Then
                        For Each item In ActiveExplorer.Selection
                            PrintItem(item)
                        Next
                    End If
                Case "PrintAttach"
                    If inspector IsNot Nothing Then inspector.PrintSelectedAttachment()
                Case Else
                    Throw New ArgumentException("Unknown command " & idMso, NameOf(idMso))
            End Select
        End Sub

        Private Shared Sub PrintItem(item As Object)
            If TypeOf item Is MailItem Then
                DirectCast(item, MailItem).PrintOut()
            ElseIf TypeOf item Is ReportItem Then
                DirectCast(item, ReportItem).PrintOut()
            End If
        End Sub

        Friend Function RaiseItemSend(item As Object) As Boolean
            Dim cancel As Boolean = False
            RaiseEvent ItemSend(item, cancel)
            Return cancel
        End Function

        Friend Sub RaiseNewMail()
            RaiseEvent NewMail()
        End Sub

        ' Runs raise later, from the message loop (a one-shot timer of its own, so that it also runs
        ' while an earlier event's handler shows a modal dialog), after those posted before it.
        Friend Sub PostEvent(raise As Action)
            postedEvents.Enqueue(raise)
            Dim postTimer As New System.Windows.Forms.Timer() With {.Interval = 1}
            AddHandler postTimer.Tick, Sub()
                                           postTimer.Dispose()
                                           If postedEvents.Count > 0 Then postedEvents.Dequeue()()
                                       End Sub
            postTimer.Start()
        End Sub

        Friend Sub RaiseQuit()
            If quitRaised Then Exit Sub
            quitRaised = True
            RaiseEvent Quit()
        End Sub

        ' A window became the active one (shown, focused, or Form.Activate): the one active before
        ' gets Deactivate, this one Activate. Without a window manager (Xvfb) the forms get no
        ' focus events of their own, so showing a window is what activates it.
        Friend Sub WindowActivated(window As Object)
            If window Is activeWindowValue Then Exit Sub
            Dim previous = activeWindowValue
            activeWindowValue = window
            If TypeOf previous Is Explorer Then DirectCast(previous, Explorer).RaiseDeactivate()
            If TypeOf previous Is Inspector Then DirectCast(previous, Inspector).RaiseDeactivate()
            If TypeOf window Is Explorer Then DirectCast(window, Explorer).RaiseActivate()
            If TypeOf window Is Inspector Then
                inspectorList.MoveToTop(DirectCast(window, Inspector))
                DirectCast(window, Inspector).RaiseActivate()
            End If
        End Sub

        Friend Sub InspectorOpened(inspector As Inspector)
            inspectorList.Add(inspector)
        End Sub

        ' An Inspector's window is closing: it is deactivated first when it was the active window.
        Friend Sub InspectorClosing(inspector As Inspector)
            If activeWindowValue Is inspector Then WindowActivated(Nothing)
        End Sub

        ' After its Close: the topmost other Inspector, else the Explorer, is active again.
        Friend Sub InspectorClosed(inspector As Inspector)
            inspectorList.Remove(inspector)
            If activeWindowValue Is Nothing Then
                Dim nextWindow As Object = inspectorList.LastOpen()
                If nextWindow Is Nothing AndAlso ActiveExplorer IsNot Nothing AndAlso Not ActiveExplorer.IsClosing Then nextWindow = ActiveExplorer
                If nextWindow IsNot Nothing Then WindowActivated(nextWindow)
            End If
        End Sub

        Friend Sub ExplorerClosed(explorer As Explorer)
            explorerList.Remove(explorer)
            If explorerList.Count = 0 Then RaiseQuit()
        End Sub

    End Class

    Public Class [NameSpace]

        Private ReadOnly app As Application
        Private ReadOnly folders As New Dictionary(Of OlDefaultFolders, MAPIFolder)
        Private ReadOnly user As Recipient
        Friend ReadOnly IncomingPath As String

        Friend Sub New(app As Application)
            Me.app = app
            folders(OlDefaultFolders.olFolderInbox) = New MAPIFolder(app, "Inbox")
            folders(OlDefaultFolders.olFolderSentMail) = New MAPIFolder(app, "Sent Items")
            folders(OlDefaultFolders.olFolderDrafts) = New MAPIFolder(app, "Drafts")
            IncomingPath = System.IO.Path.Combine(app.ProfileFolder, "Incoming")
            System.IO.Directory.CreateDirectory(IncomingPath)
            user = New Recipient(app.UserName, app.UserAddress)
        End Sub

        Public Function GetDefaultFolder(FolderType As OlDefaultFolders) As MAPIFolder
            Return folders(FolderType)
        End Function

        ''' <summary>The profile's user (profile.txt).</summary>
        Public ReadOnly Property CurrentUser As Recipient
            Get
                Return user
            End Get
        End Property

        ''' <summary>Send/Receive: moves each mail of the Incoming folder into the Inbox as unread,
        ''' raising the Inbox's Items.ItemAdd for each, then Application.NewMail once (all later, from the message loop).</summary>
        Public Sub SendAndReceive(showProgressDialog As Boolean)
            Dim inbox = folders(OlDefaultFolders.olFolderInbox)
            Dim arrived As Integer = 0
            For Each file In System.IO.Directory.GetFiles(IncomingPath, "*.eml").OrderBy(Function(f) f, StringComparer.Ordinal)
                inbox.Receive(file)
                arrived += 1
            Next
            If arrived > 0 Then app.PostEvent(AddressOf app.RaiseNewMail)
        End Sub

        ' The folders the Explorer lists.
        Friend ReadOnly Property AllFolders As IEnumerable(Of MAPIFolder)
            Get
                Return folders.Values
            End Get
        End Property

    End Class

    Public Class Recipient

        Friend Sub New(name As String, address As String)
            Me.Name = name
            Me.Address = address
            AddressEntry = New AddressEntry(name, address)
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property Address As String
        Public ReadOnly Property AddressEntry As AddressEntry

    End Class

    Public Class AddressEntry

        Friend Sub New(name As String, address As String)
            Me.Name = name
            Me.Address = address
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property Address As String

    End Class

    Public Class Explorers
        Inherits OutlookCollection(Of Explorer)

        Public Event NewExplorer(Explorer As Explorer)

        Friend Sub New()
            MyBase.New(New List(Of Explorer))
        End Sub

        Friend Sub Add(explorer As Explorer)
            list.Add(explorer)
        End Sub

        Friend Sub Remove(explorer As Explorer)
            list.Remove(explorer)
        End Sub

        Friend Function LastOpen() As Explorer
            Return list.LastOrDefault()
        End Function

    End Class

    Public Class Inspectors
        Inherits OutlookCollection(Of Inspector)

        Public Event NewInspector(Inspector As Inspector)

        ' Kept in activation order: the last one is the topmost.
        Friend Sub New()
            MyBase.New(New List(Of Inspector))
        End Sub

        Friend Sub Add(inspector As Inspector)
            list.Add(inspector)
            RaiseEvent NewInspector(inspector)
        End Sub

        Friend Sub Remove(inspector As Inspector)
            list.Remove(inspector)
        End Sub

        Friend Sub MoveToTop(inspector As Inspector)
            If list.Remove(inspector) Then list.Add(inspector)
        End Sub

        Friend Function ToArray() As Inspector()
            Return list.ToArray()
        End Function

        Friend Function LastOpen() As Inspector
            Return list.LastOrDefault()
        End Function

    End Class

End Namespace
