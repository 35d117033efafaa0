' Stand-in for Add-in Express for Office (AddinExpress.MSO): the designer components an add-in
' module holds (ribbon tabs, groups, buttons, split buttons, menus, the Office menu, ribbon
' commands, keyboard shortcuts, Outlook-2003 command bars) and their event arguments.
' Ribbon controls keep the window controls that show them (see ADXAddinModule) and update
' them when Caption, Visible or Enabled change. Command bars hold only what is set on them:
' Outlook 16 has no command bars, so their events are never raised.
Imports System.ComponentModel

Namespace AddinExpress.MSO

    ''' <summary>
    ''' Defines the components an add-in module holds and their event arguments. Each ADXComponent
    ''' adds itself to the container passed to its constructor, and ADXAddinModule's Components(Of
    ''' T) finds them through GetContainer. A ribbon control joins a window only when its Ribbons
    ''' flags share a bit with that window's kind. For example, Ribbons = msrOutlookExplorer Or
    ''' msrOutlookMailRead (16777217) And 1 gives 1, so the control is shown in a mail-read
    ''' Inspector. A control whose Ribbons is 0 is shown nowhere. Only Caption, Visible and Enabled
    ''' push new values to the Views, through late binding on Object; the setters loop over a copy
    ''' of the list. A split button's shown text adds a space and a down-triangle to Caption.
    ''' RaiseOnClick and RaiseOnAction always pass pressed = False. The command-bar classes only
    ''' store what is set on them: Click and ActionEx have no RaiseEvent, so they never fire.
    ''' </summary>
    Public Enum ADXOfficeHostApp
        ohaNone = 0
        ohaOutlook = 2
    End Enum

    ''' <summary>Ribbons a control is shown in (flags; other values are kept but name no window here).</summary>
    <Flags>
    Public Enum ADXRibbons
        msrOutlookMailRead = 1
        msrOutlookMailCompose = 2
        msrOutlookExplorer = 16777216
    End Enum

    Public Enum ADXRibbonXControlSize
        Regular = 0
        Large = 1
    End Enum

    Public Enum ADXOlDefaultFolders
        olFolderSentMail = 5
        olFolderInbox = 6
    End Enum

    ''' <summary>What a ribbon callback is told: the control's Id and the window (Explorer or Inspector) it was used in.</summary>
    Public Interface IRibbonControl
        ReadOnly Property Id As String
        ReadOnly Property Context As Object
    End Interface

    Friend Class RibbonControlContext
        Implements IRibbonControl
        Private ReadOnly controlId As String
        Private ReadOnly window As Object
        Friend Sub New(id As String, context As Object)
            controlId = id
            window = context
        End Sub
        Public ReadOnly Property Id As String Implements IRibbonControl.Id
            Get
                Return controlId
            End Get
        End Property
        Public ReadOnly Property Context As Object Implements IRibbonControl.Context
            Get
                Return window
            End Get
        End Property
    End Class

    Public Class ADXCancelEventArgs
        Inherits EventArgs
        Public Property Cancel As Boolean
    End Class

    Public Class ADXErrorEventArgs
        Inherits EventArgs
        Public Sub New(errorException As Exception)
            ADXError = errorException
        End Sub
        Public ReadOnly Property ADXError As Exception
    End Class

    Public Class ADXOlItemSendEventArgs
        Inherits EventArgs
        Public Sub New(sentItem As Object)
            Item = sentItem
        End Sub
        Public ReadOnly Property Item As Object
        Public Property Cancel As Boolean
    End Class

    ''' <summary>A designer component that adds itself to the module's container.</summary>
    Public MustInherit Class ADXComponent
        Inherits Component
        Protected Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
    End Class

#Region "Ribbon"

    Public MustInherit Class ADXRibbonControl
        Inherits ADXComponent

        Private captionText As String = ""
        Private isVisible As Boolean = True
        Private isEnabled As Boolean = True
        ''' <summary>The window controls (Button, GroupBox, ToolStripMenuItem) showing this control.</summary>
        Friend ReadOnly Views As New List(Of Object)

        Protected Sub New(container As IContainer)
            MyBase.New(container)
        End Sub

        Public Property Id As String = ""
        Public Property IdMso As String = ""
        Public Property Ribbons As ADXRibbons
        Public Property ScreenTip As String = ""
        Public Property SuperTip As String = ""
        Public Property Description As String = ""
        Public Property ImageMso As String = ""
        Public Property Image As Integer = -1
        Public Property ImageList As ImageList
        Public Property ImageTransparentColor As System.Drawing.Color
        Public Property InsertBeforeIdMso As String = ""
        Public Property Size As ADXRibbonXControlSize
        Public ReadOnly Property Controls As New List(Of ADXRibbonControl)

        Public Property Caption As String
            Get
                Return captionText
            End Get
            Set(value As String)
                captionText = value
                For Each view In Views.ToArray()
                    view.Text = ShownCaption
                Next
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return isVisible
            End Get
            Set(value As Boolean)
                isVisible = value
                For Each view In Views.ToArray()
                    view.Visible = value
                Next
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return isEnabled
            End Get
            Set(value As Boolean)
                isEnabled = value
                For Each view In Views.ToArray()
                    view.Enabled = value
                Next
            End Set
        End Property

        Friend Overridable ReadOnly Property ShownCaption As String
            Get
                Return captionText
            End Get
        End Property

        ''' <summary>Whether the control belongs in a window of this kind (an ADXRibbons flag).</summary>
        Friend Function ShownIn(windowKind As ADXRibbons) As Boolean
            Return (Ribbons And windowKind) <> 0
        End Function
    End Class

    Public Class ADXRibbonTab
        Inherits ADXRibbonControl
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    Public Class ADXRibbonGroup
        Inherits ADXRibbonControl
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    Public Class ADXRibbonButton
        Inherits ADXRibbonControl
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
        Public Event OnClick(sender As Object, control As IRibbonControl, pressed As Boolean)
        Friend Sub RaiseOnClick(window As Object)
            RaiseEvent OnClick(Me, New RibbonControlContext(Id, window), False)
        End Sub
    End Class

    ''' <summary>A button with a drop-down (its Controls: menus).</summary>
    Public Class ADXRibbonSplitButton
        Inherits ADXRibbonControl
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
        Friend Overrides ReadOnly Property ShownCaption As String
            Get
                Return MyBase.ShownCaption & " " & ChrW(&H25BE)
            End Get
        End Property
    End Class

    Public Class ADXRibbonMenu
        Inherits ADXRibbonControl
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    ''' <summary>The Office (File) menu: its buttons go into each window's File menu.</summary>
    Public Class ADXRibbonOfficeMenu
        Inherits ADXRibbonControl
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    ''' <summary>Repurposes one of Outlook's own commands (IdMso): OnAction runs first, and Outlook's command runs unless e.Cancel.</summary>
    Public Class ADXRibbonCommand
        Inherits ADXRibbonControl
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
        Public Event OnAction(sender As Object, control As IRibbonControl, pressed As Boolean, e As ADXCancelEventArgs)
        Friend Sub RaiseOnAction(window As Object, e As ADXCancelEventArgs)
            RaiseEvent OnAction(Me, New RibbonControlContext(Id, window), False, e)
        End Sub
    End Class

#End Region

    Public Class ADXKeyboardShortcut
        Inherits ADXComponent
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
        Public Property ShortcutText As String = ""
        Public Property SupportedApps As ADXOfficeHostApp
        Public Property Enabled As Boolean = True
        Public Event Action(sender As Object)
        Friend Sub RaiseAction()
            RaiseEvent Action(Me)
        End Sub
    End Class

#Region "Command bars (Outlook 2003)"

    Public MustInherit Class ADXCommandBar
        Inherits ADXComponent
        Protected Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
        Public Property CommandBarName As String = ""
        Public Property CommandBarTag As String = ""
        Public Property SupportedApp As ADXOfficeHostApp
        Public Property SupportedApps As ADXOfficeHostApp
        Public Property Temporary As Boolean
        Public Property UpdateCounter As Integer
        Public ReadOnly Property Controls As New List(Of ADXCommandBarControl)
    End Class

    Public Class ADXMainMenu
        Inherits ADXCommandBar
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    Public Class ADXOlInspectorMainMenu
        Inherits ADXCommandBar
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    Public Class ADXContextMenu
        Inherits ADXCommandBar
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
        Public Property UseForRibbon As Boolean
    End Class

    Public MustInherit Class ADXCommandBarControl
        Inherits ADXComponent
        Protected Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
        Public Property Caption As String = ""
        Public Property ControlTag As String = ""
        Public Property Id As Integer
        Public Property Temporary As Boolean
        Public Property UpdateCounter As Integer
        Public Property ImageTransparentColor As System.Drawing.Color
    End Class

    Public Class ADXCommandBarPopup
        Inherits ADXCommandBarControl
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    Public Class ADXCommandBarButton
        Inherits ADXCommandBarControl
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
        Public Event Click(sender As Object)
    End Class

    ''' <summary>Hooks one of Outlook's own command-bar controls (by Id) on a command bar.</summary>
    Public Class ADXBuiltInControl
        Inherits ADXComponent
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
        Public Property CommandBar As ADXCommandBar
        Public Property ControlTag As String = ""
        Public Property Id As Integer
        Public Property DisableStandardAction As Boolean
        Public Property ControlObj As Object
        Public Event ActionEx(sender As Object, e As ADXCancelEventArgs)
    End Class

#End Region

End Namespace
