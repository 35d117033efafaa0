' Stand-in for Add-in Express for Office (AddinExpress.MSO): ADXAddinModule, the base of an
' Outlook add-in module, doing the host's part over the Outlook stand-in.
'
' Host-facing use (host/, tests/):
'   Dim app As New Outlook.Application(profileFolder)
'   Dim addin As New PrintJust1.AddinModule()
'   addin.LoadInto(app)      ' HostApplication, CurrentInstance; AddinInitialize, AddinStartupComplete
'   app.Start()              ' Startup, Explorer shown with the module's ribbon groups, ExplorerActivate...
' Each window's RibbonArea gets one GroupBox per ribbon group shown in that kind of window (its
' Ribbons flags: 16777216 Explorer, 1 mail read, 2 mail compose), holding a Button per ribbon
' button and a drop-down Button per split button or menu; Office-menu buttons go into the
' window's FileMenu (before the item named by InsertBeforeIdMso). Every shown control has
' Name = the ribbon control's Id and Text = its Caption. Tests click one as a user does:
'   addin.FindRibbonItem(window, "Quick Print (CTRL+Q)").PerformClick()   ' caption or Id
' Keyboard shortcuts and Outlook's own commands come through the Outlook stand-in
' (app.PressShortcut("Ctrl+Q"), app.ExecuteCommand("FilePrint")).
Imports System.ComponentModel
Imports Outlook = Microsoft.Office.Interop.Outlook

Namespace AddinExpress.MSO

    Public Class ADXAddinModule
        Inherits Component

        Private Shared loadedModule As ADXAddinModule
        Private outlookApplication As Outlook.Application
        ''' <summary>The ribbon controls shown in each window, with the window control showing each.</summary>
        Private ReadOnly shownWindows As New Dictionary(Of Object, List(Of KeyValuePair(Of ADXRibbonControl, Object)))

        Public Shared ReadOnly Property CurrentInstance As ADXAddinModule
            Get
                Return loadedModule
            End Get
        End Property

        Public ReadOnly Property HostApplication As Object
            Get
                Return outlookApplication
            End Get
        End Property

        Public Property AddinName As String = ""
        Public Property HandleShortcuts As Boolean
        Public Property RegisterForAllUsers As Boolean
        Public Property SupportedApps As ADXOfficeHostApp

        Public Event AddinInitialize(sender As Object, e As EventArgs)
        Public Event AddinStartupComplete(sender As Object, e As EventArgs)
        Public Event AddinBeginShutdown(sender As Object, e As EventArgs)
        Public Event OnError(e As ADXErrorEventArgs)

        ''' <summary>The container the designer's components were added to.</summary>
        Public Overridable Function GetContainer() As IContainer
            Return Nothing
        End Function

        Public Overridable Sub UninstallControls()
        End Sub

        ' COM registration of the add-in with Office: there is no COM here, the host loads the module with LoadInto.
        Public Shared Sub ADXRegister(t As Type)
        End Sub

        Public Shared Sub ADXUnregister(t As Type)
        End Sub

        ''' <summary>Loads the module into Outlook as Outlook does at start: before Application.Start.</summary>
        Public Sub LoadInto(app As Outlook.Application)
            loadedModule = Me
            outlookApplication = app
            AddHandler app.Startup, AddressOf HostStartup
            AddHandler app.Quit, AddressOf HostQuit
            AddHandler app.NewMail, Sub() ForEachEvents(Sub(appEvents) appEvents.RaiseNewMail())
            AddHandler app.ItemSend, AddressOf HostItemSend
            AddHandler app.Explorers.NewExplorer, Sub(explorer As Outlook.Explorer) ShowIn(explorer)
            AddHandler app.Inspectors.NewInspector, Sub(inspector As Outlook.Inspector) ShowIn(inspector)
            AddHandler app.BeforeCommand, AddressOf HostBeforeCommand
            AddHandler app.ShortcutPressed, AddressOf HostShortcutPressed
            Guard(Sub() RaiseEvent AddinInitialize(Me, EventArgs.Empty))
            Guard(Sub() RaiseEvent AddinStartupComplete(Me, EventArgs.Empty))
        End Sub

        ''' <summary>The button or menu item showing a ribbon control (by Caption or Id) in a window, or Nothing.</summary>
        Public Function FindRibbonItem(window As Object, captionOrId As String) As Object
            If Not shownWindows.ContainsKey(window) Then Return Nothing
            For Each shown In shownWindows(window)
                Dim control = shown.Key
                If control.Id = captionOrId OrElse control.Caption.Replace("&", "") = captionOrId.Replace("&", "") Then
                    Return shown.Value
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>Runs a handler of the add-in; an exception from it goes to OnError.</summary>
        Friend Sub Guard(handler As Action)
            Try
                handler()
            Catch ex As Exception
                Try
                    RaiseEvent OnError(New ADXErrorEventArgs(ex))
                Catch inner As Exception
                    Trace.WriteLine(inner.ToString())
                End Try
            End Try
        End Sub

        Private Function Components(Of T)() As IEnumerable(Of T)
            Dim container = GetContainer()
            If container Is Nothing Then Return New T() {}
            Return container.Components.OfType(Of T)().ToArray()
        End Function

        Private Sub ForEachEvents(raise As Action(Of ADXOutlookAppEvents))
            For Each appEvents In Components(Of ADXOutlookAppEvents)()
                Guard(Sub() raise(appEvents))
            Next
        End Sub

#Region "Outlook's events"

        Private Sub HostStartup()
            For Each explorer In outlookApplication.Explorers
                ShowIn(explorer)
            Next
            ForEachEvents(Sub(appEvents) appEvents.RaiseStartup())
        End Sub

        Private Sub HostQuit()
            ForEachEvents(Sub(appEvents) appEvents.RaiseQuit())
            Guard(Sub() RaiseEvent AddinBeginShutdown(Me, EventArgs.Empty))
        End Sub

        Private Sub HostItemSend(item As Object, ByRef cancel As Boolean)
            Dim e As New ADXOlItemSendEventArgs(item)
            ForEachEvents(Sub(appEvents) appEvents.RaiseItemSend(e))
            If e.Cancel Then cancel = True
        End Sub

        ''' <summary>One of Outlook's own commands: the first ribbon ribbonCommand repurposing it in this kind of window runs first.</summary>
        Private Sub HostBeforeCommand(idMso As String, ByRef cancel As Boolean)
            Dim window = outlookApplication.ActiveWindow()
            Dim kind = KindOf(window)
            For Each ribbonCommand In Components(Of ADXRibbonCommand)()
                If ribbonCommand.IdMso = idMso AndAlso ribbonCommand.ShownIn(kind) Then
                    Dim e As New ADXCancelEventArgs()
                    Guard(Sub() ribbonCommand.RaiseOnAction(window, e))
                    If e.Cancel Then cancel = True
                    Exit For
                End If
            Next
        End Sub

        Private Sub HostShortcutPressed(shortcutText As String, ByRef handled As Boolean)
            If Not HandleShortcuts Then Return
            For Each shortcut In Components(Of ADXKeyboardShortcut)()
                If shortcut.Enabled AndAlso String.Equals(shortcut.ShortcutText, shortcutText, StringComparison.OrdinalIgnoreCase) Then
                    handled = True
                    Guard(AddressOf shortcut.RaiseAction)
                End If
            Next
        End Sub

        Private Shared Function KindOf(window As Object) As ADXRibbons
            If TypeOf window Is Outlook.Explorer Then Return ADXRibbons.msrOutlookExplorer
            If TypeOf window Is Outlook.Inspector Then
                Dim mail = TryCast(DirectCast(window, Outlook.Inspector).CurrentItem, Outlook.MailItem)
                If mail Is Nothing Then Return 0
                Return If(mail.Sent, ADXRibbons.msrOutlookMailRead, ADXRibbons.msrOutlookMailCompose)
            End If
            Return 0
        End Function

        Private Shared Function FolderNameOf(inspector As Outlook.Inspector) As String
            Try
                Return inspector.CurrentItem.Parent.Name
            Catch ex As Exception
                Return ""
            End Try
        End Function

#End Region

#Region "Windows: their events and the module's ribbon in them"

        Private Sub ShowIn(window As Object)
            If shownWindows.ContainsKey(window) Then Return
            shownWindows(window) = New List(Of KeyValuePair(Of ADXRibbonControl, Object))
            If TypeOf window Is Outlook.Explorer Then
                Dim explorer = DirectCast(window, Outlook.Explorer)
                AddHandler explorer.Activate, Sub() ForEachEvents(Sub(appEvents) appEvents.RaiseExplorerActivate(explorer))
                AddHandler explorer.FolderSwitch, Sub() ForEachEvents(Sub(appEvents) appEvents.RaiseExplorerFolderSwitch(explorer))
                AddHandler explorer.Close, Sub()
                                               ForEachEvents(Sub(appEvents) appEvents.RaiseExplorerClose(explorer))
                                               Forget(explorer)
                                           End Sub
            Else
                Dim inspector = DirectCast(window, Outlook.Inspector)
                AddHandler inspector.Activate, Sub() ForEachEvents(Sub(appEvents) appEvents.RaiseInspectorActivate(inspector, FolderNameOf(inspector)))
                AddHandler inspector.Deactivate, Sub() ForEachEvents(Sub(appEvents) appEvents.RaiseInspectorDeactivate(inspector, FolderNameOf(inspector)))
                AddHandler inspector.Close, Sub()
                                                ForEachEvents(Sub(appEvents) appEvents.RaiseInspectorClose(inspector, FolderNameOf(inspector)))
                                                Forget(inspector)
                                            End Sub
            End If
            Guard(Sub() BuildRibbon(window, KindOf(window)))
        End Sub

        ''' <summary>A closed window: its controls no longer follow the ribbon controls.</summary>
        Private Sub Forget(window As Object)
            For Each shown In shownWindows(window)
                shown.Key.Views.Remove(shown.Value)
            Next
            shownWindows.Remove(window)
        End Sub

        Private Sub BuildRibbon(window As Object, kind As ADXRibbons)
            Dim area As Control = window.RibbonArea
            For Each ribbonTab In Components(Of ADXRibbonTab)().Where(Function(t) t.ShownIn(kind))
                For Each group In ribbonTab.Controls.OfType(Of ADXRibbonGroup)().Where(Function(g) g.ShownIn(kind))
                    Dim buttons As New FlowLayoutPanel With {.Location = New System.Drawing.Point(3, 18), .AutoSize = True, .WrapContents = False}
                    For Each control In group.Controls.Where(Function(c) c.ShownIn(kind))
                        buttons.Controls.Add(MakeButton(window, kind, control))
                    Next
                    Dim box As New GroupBox With {.AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink, .Dock = DockStyle.Left}
                    box.Controls.Add(buttons)
                    Display(window, group, box)
                    area.Controls.Add(box)
                Next
            Next
            Dim fileMenu As ToolStripMenuItem = window.FileMenu
            For Each officeMenu In Components(Of ADXRibbonOfficeMenu)().Where(Function(m) m.ShownIn(kind))
                For Each button In ButtonsIn(officeMenu, kind)
                    Dim before = fileMenu.DropDownItems.Cast(Of ToolStripItem)().FirstOrDefault(Function(i) button.InsertBeforeIdMso <> "" AndAlso i.Name = button.InsertBeforeIdMso)
                    fileMenu.DropDownItems.Insert(If(before Is Nothing, fileMenu.DropDownItems.Count, fileMenu.DropDownItems.IndexOf(before)), MakeMenuItem(window, button))
                Next
            Next
        End Sub

        ''' <summary>The buttons inside split buttons and menus, in order.</summary>
        Private Shared Function ButtonsIn(parent As ADXRibbonControl, kind As ADXRibbons) As IEnumerable(Of ADXRibbonButton)
            Return parent.Controls.Where(Function(c) c.ShownIn(kind)).SelectMany(
                Function(c) If(TypeOf c Is ADXRibbonButton, {DirectCast(c, ADXRibbonButton)}, ButtonsIn(c, kind)))
        End Function

        Private Function MakeButton(window As Object, kind As ADXRibbons, control As ADXRibbonControl) As Control
            Dim view As New Button With {.AutoSize = True}
            Display(window, control, view)
            Dim button = TryCast(control, ADXRibbonButton)
            If button IsNot Nothing Then
                AddHandler view.Click, Sub() Guard(Sub() button.RaiseOnClick(window))
            Else
                Dim dropDown As New ContextMenuStrip()
                For Each item In ButtonsIn(control, kind)
                    dropDown.Items.Add(MakeMenuItem(window, item))
                Next
                view.ContextMenuStrip = dropDown
                AddHandler view.Click, Sub() dropDown.Show(view, 0, view.Height)
            End If
            Return view
        End Function

        Private Function MakeMenuItem(window As Object, button As ADXRibbonButton) As ToolStripMenuItem
            Dim view As New ToolStripMenuItem()
            Display(window, button, view)
            AddHandler view.Click, Sub() Guard(Sub() button.RaiseOnClick(window))
            Return view
        End Function

        ''' <summary>Lets a window control show a ribbon control as it is now and as it changes.</summary>
        Private Sub Display(window As Object, control As ADXRibbonControl, view As Object)
            view.Name = control.Id
            view.Text = control.ShownCaption
            view.Visible = control.Visible
            view.Enabled = control.Enabled
            control.Views.Add(view)
            shownWindows(window).Add(New KeyValuePair(Of ADXRibbonControl, Object)(control, view))
        End Sub

#End Region

    End Class

End Namespace
