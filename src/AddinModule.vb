Option Explicit On

Imports System.IO
Imports System.Runtime.InteropServices
Imports AddinExpress.MSO
Imports CyviTia.AddinUtils
Imports CyviTia.AddinUtils.Utils
Imports CyviTia.AddinUtils.Log
Imports Office = Microsoft.Office.Core
Imports Outlook = Microsoft.Office.Interop.Outlook


<GuidAttribute("A76B810D-DBB3-4427-BC70-D3B96254C5F7"), _
    ProgIdAttribute("PrintJust1.AddinModule")> _
Public Class AddinModule
    Inherits AddinExpress.MSO.ADXAddinModule

    ''' <summary>
    ''' Set in SetWhetherBuiltinControlsUsePP1: True when reading the active Explorer's current view
    ''' throws, which that method takes to mean the Outlook Today page is showing, and False
    ''' otherwise.
    ''' </summary>
    Friend blnInOutlookToday As Boolean
    ''' <summary>
    ''' Guards the one-time setup in the ExplorerActivate handler; until it is True,
    ''' ExecuteBuiltInPrintCommands only logs and leaves Outlook's print command alone. It is set
    ''' even when that setup threw, so a failed setup is not retried.
    ''' </summary>
    Private blnExplorerfirstActivationCompleted As Boolean

    Friend strDomainName As String

    Friend strWhile As String

    ''' <summary>
    ''' Declared WithEvents, so assigning an Items collection to it is what attaches
    ''' olInboxItems_ItemAdd below to that collection's ItemAdd event.
    ''' </summary>
    Private WithEvents olInboxItems As Outlook.Items

    ''' <summary>
    ''' Created and connected to the default Sent Mail folder on the first Explorer activation, then
    ''' disconnected and disposed in AddinBeginShutdown; the sink receives this module as its
    ''' constructor argument.
    ''' </summary>
    Friend sentItemsEvents As SentMailItemsEventsClass
    ''' <summary>
    ''' Same lifetime as sentItemsEvents, but connected to the default Inbox folder.
    ''' </summary>
    Friend inboxItemsEvents As InboxItemsEventsClass

    ''' <summary>
    ''' Filled in by ItemContextMenuDisplay only under Outlook major version 12, with the
    ''' context-menu button whose Id is 2521; because the field is WithEvents, each assignment moves
    ''' btnContextPrint2007_Click onto the newly found button.
    ''' </summary>
    Private WithEvents btnContextPrint2007 As Office.CommandBarButton

#Region "Add-In Express automatic code"

    ''' <summary>
    ''' Controls with an E suffix or Explorer in the name sit in the group added to the TabMail tab,
    ''' the Inspector ones in the group on TabReadMessage. SetLicenceButtonVisibility,
    ''' SetToolBarCaptionsAndTooltips and SetButtonCaptionsToReflectShortcutOptions change the
    ''' Explorer and Inspector copies together, so a new pair of buttons has to be handled in both
    ''' places.
    ''' </summary>
    Friend WithEvents AdxRibbonButtonRequestLicenceE As AddinExpress.MSO.ADXRibbonButton
    ''' <summary>
    ''' The five ADXBuiltInControl wrappers (File, Context, Inspector and the two Standard-toolbar
    ''' ones) have DisableStandardAction set together by
    ''' SetWhetherPP1InterceptsOutlookPrintCommands, and each raises ActionEx into its own
    ''' Execute...PrintCommand handler. The Explorer File and Standard-toolbar wrappers get live
    ''' controls from LinkAdxBuiltInControlExplorerFilePrint.
    ''' </summary>
    Friend WithEvents AdxBuiltInControlExplorerFilePrint As AddinExpress.MSO.ADXBuiltInControl
    Friend WithEvents AdxMainMenu As AddinExpress.MSO.ADXMainMenu
    Friend WithEvents mnuFile As AddinExpress.MSO.ADXCommandBarPopup
    Friend WithEvents AdxRibbonButtonPrintPage1Explorer As AddinExpress.MSO.ADXRibbonButton
    Friend WithEvents ImageList48 As System.Windows.Forms.ImageList
    Friend WithEvents AdxRibbonGroupExplorer As AddinExpress.MSO.ADXRibbonGroup
    Friend WithEvents AdxRibbonButtonQuickPrintExplorer As AddinExpress.MSO.ADXRibbonButton
    Friend WithEvents AdxRibbonButtonSetupE As AddinExpress.MSO.ADXRibbonButton
    Friend WithEvents AdxRibbonButtonFeedbackE As AddinExpress.MSO.ADXRibbonButton
    Friend WithEvents AdxRibbonSplitButton1 As AddinExpress.MSO.ADXRibbonSplitButton
    Friend WithEvents AdxRibbonMenu1 As AddinExpress.MSO.ADXRibbonMenu
    Friend WithEvents AdxRibbonButtonAbout As AddinExpress.MSO.ADXRibbonButton
    Friend WithEvents AdxRibbonButtonHelpE As AddinExpress.MSO.ADXRibbonButton
    Friend WithEvents AdxRibbonExplorerTab As AddinExpress.MSO.ADXRibbonTab
    Friend WithEvents adxRibbonButtonSetup As AddinExpress.MSO.ADXRibbonButton
    ''' <summary>
    ''' Ctrl+1, Ctrl+T, Ctrl+Q and Ctrl+P shortcuts; SetupKeyboardShortcuts enables or disables each
    ''' from the user settings, and each Action handler below decides what gets printed.
    ''' </summary>
    Friend WithEvents AdxKeyboardShortcut1 As AddinExpress.MSO.ADXKeyboardShortcut
    Friend WithEvents AdxRibbonButtonFeedbackI As AddinExpress.MSO.ADXRibbonButton
    Friend WithEvents AdxRibbonButtonQuickPrintInspector As AddinExpress.MSO.ADXRibbonButton
    Friend WithEvents AdxKeyboardShortcutQ As AddinExpress.MSO.ADXKeyboardShortcut
    Friend WithEvents AdxRibbonButtonHelp As AddinExpress.MSO.ADXRibbonButton
    ''' <summary>
    ''' These ribbon commands repurpose Outlook's FilePrint, FilePrintQuick and PrintAttach
    ''' controls; their OnAction handlers set e.Cancel from PrintFromAdxRibbonCommands, which
    ''' decides whether Outlook's own command still runs.
    ''' </summary>
    Friend WithEvents AdxRibbonCommandFilePrintMenu As AddinExpress.MSO.ADXRibbonCommand
    Friend WithEvents ImageList16 As System.Windows.Forms.ImageList
    Friend WithEvents AdxRibbonCommandPrint As AddinExpress.MSO.ADXRibbonCommand
    Friend WithEvents AdxRibbonCommandQuickPrint As AddinExpress.MSO.ADXRibbonCommand
    Friend WithEvents AdxRibbonButtonPrintPage1E As AddinExpress.MSO.ADXRibbonButton
    Friend WithEvents AdxKeyboardShortcutT As AddinExpress.MSO.ADXKeyboardShortcut
    Friend WithEvents AdxRibbonButtonPrintPage1Inspector As AddinExpress.MSO.ADXRibbonButton
    Friend WithEvents adxRibbonButtonRequestLicence As AddinExpress.MSO.ADXRibbonButton
    Friend WithEvents AdxBuiltInControlInspectorPrint As AddinExpress.MSO.ADXBuiltInControl
    Friend WithEvents AdxOlInspectorMainMenu As AddinExpress.MSO.ADXOlInspectorMainMenu
    Friend WithEvents AdxInspectorFileMenu As AddinExpress.MSO.ADXCommandBarPopup
    Friend WithEvents AdxBuiltInControlContextPrint As AddinExpress.MSO.ADXBuiltInControl
    Friend WithEvents AdxRibbonGroupInspector As AddinExpress.MSO.ADXRibbonGroup
    Friend WithEvents AdxRibbonInspectorTab As AddinExpress.MSO.ADXRibbonTab
    Friend WithEvents AdxRibbonFilePrintPP1 As AddinExpress.MSO.ADXRibbonButton
    Friend WithEvents AdxBuiltInControlInspectorStandardToolBarPrint As AddinExpress.MSO.ADXBuiltInControl
    Friend WithEvents AdxBuiltInControlExplorerStandardToolbarPrint As AddinExpress.MSO.ADXBuiltInControl
    Friend WithEvents AdxRibbonMenu2 As AddinExpress.MSO.ADXRibbonMenu
    Friend WithEvents AdxRibbonOfficeMenu1 As AddinExpress.MSO.ADXRibbonOfficeMenu
    Friend WithEvents AdxRibbonFilePrintSplitButton As AddinExpress.MSO.ADXRibbonSplitButton
    Friend WithEvents AdxKeyboardShortcutPrint As AddinExpress.MSO.ADXKeyboardShortcut
    Friend WithEvents AdxRibbonCommandPrintAttachment As AddinExpress.MSO.ADXRibbonCommand
    Friend WithEvents AdxContextMenuOL2003 As AddinExpress.MSO.ADXContextMenu
    Friend WithEvents AdxContextMenu1 As AddinExpress.MSO.ADXContextMenu
    Friend WithEvents AdxCommandBarButtonContextMenu As AddinExpress.MSO.ADXCommandBarButton
    Friend WithEvents AdxRibbonButtonPlus As AddinExpress.MSO.ADXRibbonButton
    ''' <summary>
    ''' Source of the Outlook application events handled in this class: Startup, Explorer and
    ''' Inspector activation, folder switches, new mail, context menus, Explorer close and Quit.
    ''' </summary>
    Friend WithEvents adxOutlookEvents As AddinExpress.MSO.ADXOutlookAppEvents

#End Region
    ''' <summary>
    ''' Container for the components InitializeComponent creates; GetContainer creates one on demand
    ''' while it is still Nothing.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Lazily creates the container so this override never returns Nothing; InitializeComponent
    ''' also assigns a new container to the same field when the constructor runs.
    ''' </summary>
    Public Overrides Function GetContainer() As System.ComponentModel.IContainer
        If components Is Nothing Then
            components = New System.ComponentModel.Container()
        End If
        GetContainer = components
    End Function

    ' this is the method to register a class as a COM component
    <System.Runtime.InteropServices.ComRegisterFunction()> _
    Public Shared Sub AddinRegister(ByVal t As System.Type)
        ' Called when the assembly is registered for COM; Add-in Express performs the add-in
        ' registration for the given type.
        AddinExpress.MSO.ADXAddinModule.ADXRegister(t)
    End Sub
    ' this is the method to unregister a class as a COM component
    <System.Runtime.InteropServices.ComUnregisterFunction()> _
    Public Shared Sub AddinUnregister(ByVal t As System.Type)
        ' Called when the assembly is unregistered for COM; Add-in Express removes the
        ' registration for the given type.
        AddinExpress.MSO.ADXAddinModule.ADXUnregister(t)
    End Sub

    Public Overrides Sub UninstallControls()
        MyBase.UninstallControls()
    End Sub
    Public Sub New()
        MyBase.New()
        ' Visual styles are switched on before InitializeComponent and before any form is shown,
        ' since Windows Forms applies the setting only to controls created after the call.
        System.Windows.Forms.Application.EnableVisualStyles()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#Region "Designer required methods"

    ' Private procedure InitializeComponent defines each of the properties of the controls
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AddinModule))
        Me.adxOutlookEvents = New AddinExpress.MSO.ADXOutlookAppEvents(Me.components)
        Me.AdxRibbonButtonRequestLicenceE = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.AdxBuiltInControlExplorerFilePrint = New AddinExpress.MSO.ADXBuiltInControl(Me.components)
        Me.AdxMainMenu = New AddinExpress.MSO.ADXMainMenu(Me.components)
        Me.mnuFile = New AddinExpress.MSO.ADXCommandBarPopup(Me.components)
        Me.AdxRibbonButtonPrintPage1Explorer = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.ImageList48 = New System.Windows.Forms.ImageList(Me.components)
        Me.AdxRibbonGroupExplorer = New AddinExpress.MSO.ADXRibbonGroup(Me.components)
        Me.AdxRibbonButtonQuickPrintExplorer = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.AdxRibbonButtonPlus = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.AdxRibbonButtonSetupE = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.AdxRibbonButtonFeedbackE = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.AdxRibbonSplitButton1 = New AddinExpress.MSO.ADXRibbonSplitButton(Me.components)
        Me.AdxRibbonMenu1 = New AddinExpress.MSO.ADXRibbonMenu(Me.components)
        Me.AdxRibbonButtonAbout = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.AdxRibbonButtonHelpE = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.AdxRibbonExplorerTab = New AddinExpress.MSO.ADXRibbonTab(Me.components)
        Me.adxRibbonButtonSetup = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.AdxKeyboardShortcut1 = New AddinExpress.MSO.ADXKeyboardShortcut(Me.components)
        Me.AdxRibbonButtonFeedbackI = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.AdxRibbonButtonQuickPrintInspector = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.AdxKeyboardShortcutQ = New AddinExpress.MSO.ADXKeyboardShortcut(Me.components)
        Me.AdxRibbonButtonHelp = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.AdxRibbonCommandFilePrintMenu = New AddinExpress.MSO.ADXRibbonCommand(Me.components)
        Me.ImageList16 = New System.Windows.Forms.ImageList(Me.components)
        Me.AdxRibbonCommandPrint = New AddinExpress.MSO.ADXRibbonCommand(Me.components)
        Me.AdxRibbonCommandQuickPrint = New AddinExpress.MSO.ADXRibbonCommand(Me.components)
        Me.AdxRibbonButtonPrintPage1E = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.AdxKeyboardShortcutT = New AddinExpress.MSO.ADXKeyboardShortcut(Me.components)
        Me.AdxRibbonButtonPrintPage1Inspector = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.adxRibbonButtonRequestLicence = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.AdxBuiltInControlInspectorPrint = New AddinExpress.MSO.ADXBuiltInControl(Me.components)
        Me.AdxOlInspectorMainMenu = New AddinExpress.MSO.ADXOlInspectorMainMenu(Me.components)
        Me.AdxInspectorFileMenu = New AddinExpress.MSO.ADXCommandBarPopup(Me.components)
        Me.AdxBuiltInControlContextPrint = New AddinExpress.MSO.ADXBuiltInControl(Me.components)
        Me.AdxContextMenuOL2003 = New AddinExpress.MSO.ADXContextMenu(Me.components)
        Me.AdxRibbonGroupInspector = New AddinExpress.MSO.ADXRibbonGroup(Me.components)
        Me.AdxRibbonInspectorTab = New AddinExpress.MSO.ADXRibbonTab(Me.components)
        Me.AdxRibbonFilePrintPP1 = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.AdxBuiltInControlInspectorStandardToolBarPrint = New AddinExpress.MSO.ADXBuiltInControl(Me.components)
        Me.AdxBuiltInControlExplorerStandardToolbarPrint = New AddinExpress.MSO.ADXBuiltInControl(Me.components)
        Me.AdxRibbonMenu2 = New AddinExpress.MSO.ADXRibbonMenu(Me.components)
        Me.AdxRibbonOfficeMenu1 = New AddinExpress.MSO.ADXRibbonOfficeMenu(Me.components)
        Me.AdxRibbonFilePrintSplitButton = New AddinExpress.MSO.ADXRibbonSplitButton(Me.components)
        Me.AdxKeyboardShortcutPrint = New AddinExpress.MSO.ADXKeyboardShortcut(Me.components)
        Me.AdxRibbonCommandPrintAttachment = New AddinExpress.MSO.ADXRibbonCommand(Me.components)
        Me.AdxContextMenu1 = New AddinExpress.MSO.ADXContextMenu(Me.components)
        Me.AdxCommandBarButtonContextMenu = New AddinExpress.MSO.ADXCommandBarButton(Me.components)
        '
        'AdxRibbonButtonRequestLicenceE
        '
        Me.AdxRibbonButtonRequestLicenceE.Caption = "Register"
        Me.AdxRibbonButtonRequestLicenceE.Id = "adxRibbonButton_ff1998030959466caf5d2a70cf620b2bE"
        Me.AdxRibbonButtonRequestLicenceE.ImageMso = "FileDocumentEncrypt"
        Me.AdxRibbonButtonRequestLicenceE.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonButtonRequestLicenceE.Ribbons = CType(16777216, AddinExpress.MSO.ADXRibbons)
        Me.AdxRibbonButtonRequestLicenceE.ScreenTip = "Register as a licenced user"
        Me.AdxRibbonButtonRequestLicenceE.Size = CType(1, AddinExpress.MSO.ADXRibbonXControlSize)
        Me.AdxRibbonButtonRequestLicenceE.SuperTip = "Click this button if you have bought a licence. It will contact the on-line datab" & _
            "se, retrieve the details of you licence and remove the evaluation restirctions."
        '
        'AdxBuiltInControlExplorerFilePrint
        '
        Me.AdxBuiltInControlExplorerFilePrint.CommandBar = Me.AdxMainMenu
        Me.AdxBuiltInControlExplorerFilePrint.ControlTag = "6a2fea32-2399-4451-b40e-3d0c6c23aa14"
        Me.AdxBuiltInControlExplorerFilePrint.DisableStandardAction = True
        Me.AdxBuiltInControlExplorerFilePrint.Id = 4
        '
        'AdxMainMenu
        '
        Me.AdxMainMenu.CommandBarName = "Menu Bar"
        Me.AdxMainMenu.CommandBarTag = "866237f4-15ba-4bc8-b46b-f445fbef01a3"
        Me.AdxMainMenu.Controls.Add(Me.mnuFile)
        Me.AdxMainMenu.SupportedApp = AddinExpress.MSO.ADXOfficeHostApp.ohaOutlook
        Me.AdxMainMenu.SupportedApps = AddinExpress.MSO.ADXOfficeHostApp.ohaOutlook
        Me.AdxMainMenu.Temporary = True
        Me.AdxMainMenu.UpdateCounter = 59
        '
        'mnuFile
        '
        Me.mnuFile.Caption = "File"
        Me.mnuFile.ControlTag = "b1c38ff1-87b6-432b-a516-7ff0ec575b64"
        Me.mnuFile.Id = 30002
        Me.mnuFile.Temporary = True
        Me.mnuFile.UpdateCounter = 9
        '
        'AdxRibbonButtonPrintPage1Explorer
        '
        Me.AdxRibbonButtonPrintPage1Explorer.Caption = "Dialog (CTRL+1)"
        Me.AdxRibbonButtonPrintPage1Explorer.Id = "adxRibbonButton_29684b6928134854b1c8ef307ade030b"
        Me.AdxRibbonButtonPrintPage1Explorer.Image = 0
        Me.AdxRibbonButtonPrintPage1Explorer.ImageList = Me.ImageList48
        Me.AdxRibbonButtonPrintPage1Explorer.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonButtonPrintPage1Explorer.Ribbons = CType(16777216, AddinExpress.MSO.ADXRibbons)
        Me.AdxRibbonButtonPrintPage1Explorer.ScreenTip = "Click this button for the PJ1 dialgue box"
        Me.AdxRibbonButtonPrintPage1Explorer.Size = CType(1, AddinExpress.MSO.ADXRibbonXControlSize)
        Me.AdxRibbonButtonPrintPage1Explorer.SuperTip = "This will enable you to select the printer and change a number of optional setting" & _
            "s"
        '
        'ImageList48
        '
        Me.ImageList48.ImageStream = CType(resources.GetObject("ImageList48.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList48.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList48.Images.SetKeyName(0, "PrintJustOne48.png")
        '
        'AdxRibbonGroupExplorer
        '
        Me.AdxRibbonGroupExplorer.Caption = "Print Just 1"
        Me.AdxRibbonGroupExplorer.Controls.Add(Me.AdxRibbonButtonRequestLicenceE)
        Me.AdxRibbonGroupExplorer.Controls.Add(Me.AdxRibbonButtonPrintPage1Explorer)
        Me.AdxRibbonGroupExplorer.Controls.Add(Me.AdxRibbonButtonQuickPrintExplorer)
        Me.AdxRibbonGroupExplorer.Controls.Add(Me.AdxRibbonButtonPlus)
        Me.AdxRibbonGroupExplorer.Controls.Add(Me.AdxRibbonButtonSetupE)
        Me.AdxRibbonGroupExplorer.Controls.Add(Me.AdxRibbonButtonFeedbackE)
        Me.AdxRibbonGroupExplorer.Controls.Add(Me.AdxRibbonSplitButton1)
        Me.AdxRibbonGroupExplorer.Id = "adxRibbonGroup_13023355bbd44317a7d592bffb6dac4dE"
        Me.AdxRibbonGroupExplorer.Image = 0
        Me.AdxRibbonGroupExplorer.ImageList = Me.ImageList48
        Me.AdxRibbonGroupExplorer.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonGroupExplorer.Ribbons = CType(16777216, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonButtonQuickPrintExplorer
        '
        Me.AdxRibbonButtonQuickPrintExplorer.Caption = "Quick (CTRL+Q)"
        Me.AdxRibbonButtonQuickPrintExplorer.Id = "adxRibbonButton_a7e501a15f7548d4833f01cefddec130"
        Me.AdxRibbonButtonQuickPrintExplorer.Image = 0
        Me.AdxRibbonButtonQuickPrintExplorer.ImageList = Me.ImageList48
        Me.AdxRibbonButtonQuickPrintExplorer.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonButtonQuickPrintExplorer.Ribbons = CType(16777216, AddinExpress.MSO.ADXRibbons)
        Me.AdxRibbonButtonQuickPrintExplorer.ScreenTip = "Trim and print without the PJ1 dialgue box"
        Me.AdxRibbonButtonQuickPrintExplorer.Size = CType(1, AddinExpress.MSO.ADXRibbonXControlSize)
        Me.AdxRibbonButtonQuickPrintExplorer.SuperTip = "This will trim and print a single copy of the selected email to the default printe" & _
            "r."
        '
        'AdxRibbonButtonPlus
        '
        Me.AdxRibbonButtonPlus.Caption = "Plus"
        Me.AdxRibbonButtonPlus.Id = "adxRibbonButton_dcb3eca583c34ecdb6dddc51385ac079"
        Me.AdxRibbonButtonPlus.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonButtonPlus.Ribbons = CType(16777216, AddinExpress.MSO.ADXRibbons)
        Me.AdxRibbonButtonPlus.Size = CType(1, AddinExpress.MSO.ADXRibbonXControlSize)
        Me.AdxRibbonButtonPlus.Visible = False
        '
        'AdxRibbonButtonSetupE
        '
        Me.AdxRibbonButtonSetupE.Caption = "Options"
        Me.AdxRibbonButtonSetupE.Id = "adxRibbonButton_0abdca951c5440988bc51f5663b93e96E"
        Me.AdxRibbonButtonSetupE.ImageMso = "ControlsGallery"
        Me.AdxRibbonButtonSetupE.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonButtonSetupE.Ribbons = CType(16777216, AddinExpress.MSO.ADXRibbons)
        Me.AdxRibbonButtonSetupE.ScreenTip = "Edit discard points and options"
        Me.AdxRibbonButtonSetupE.SuperTip = "Edit the discard points that PrintPage1 uses to decide which text to discard and " & _
            "set other options"
        '
        'AdxRibbonButtonFeedbackE
        '
        Me.AdxRibbonButtonFeedbackE.Caption = "Feedback"
        Me.AdxRibbonButtonFeedbackE.Id = "adxRibbonButton_17adab118c2d4d7baee4ce63135cb31b"
        Me.AdxRibbonButtonFeedbackE.ImageMso = "EnvelopesAndLabelsDialog"
        Me.AdxRibbonButtonFeedbackE.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonButtonFeedbackE.Ribbons = CType(16777216, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonSplitButton1
        '
        Me.AdxRibbonSplitButton1.Caption = "Info"
        Me.AdxRibbonSplitButton1.Controls.Add(Me.AdxRibbonMenu1)
        Me.AdxRibbonSplitButton1.Id = "adxRibbonSplitButton_0ddcfd764bdb4bf2a6ea5074a9c49da6"
        Me.AdxRibbonSplitButton1.ImageMso = "RefreshStatus"
        Me.AdxRibbonSplitButton1.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonSplitButton1.Ribbons = CType(16777216, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonMenu1
        '
        Me.AdxRibbonMenu1.Caption = "AdxRibbonMenu1"
        Me.AdxRibbonMenu1.Controls.Add(Me.AdxRibbonButtonAbout)
        Me.AdxRibbonMenu1.Controls.Add(Me.AdxRibbonButtonHelpE)
        Me.AdxRibbonMenu1.Id = "adxRibbonMenu_a3c2c02435c541c59ec6e93db9969af2"
        Me.AdxRibbonMenu1.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonMenu1.Ribbons = CType(16777216, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonButtonAbout
        '
        Me.AdxRibbonButtonAbout.Caption = "About"
        Me.AdxRibbonButtonAbout.Id = "adxRibbonButton_5adac72d592a44758269797015161ec7"
        Me.AdxRibbonButtonAbout.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonButtonAbout.Ribbons = CType(16777216, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonButtonHelpE
        '
        Me.AdxRibbonButtonHelpE.Caption = "Help"
        Me.AdxRibbonButtonHelpE.Id = "adxRibbonButton_9a0a2138a03d420c870b140b0d597b9c"
        Me.AdxRibbonButtonHelpE.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonButtonHelpE.Ribbons = CType(16777216, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonExplorerTab
        '
        Me.AdxRibbonExplorerTab.Controls.Add(Me.AdxRibbonGroupExplorer)
        Me.AdxRibbonExplorerTab.Id = "adxRibbonTab_19b24abbad7c4aa491f7fb208cccc18Ea"
        Me.AdxRibbonExplorerTab.IdMso = "TabMail"
        Me.AdxRibbonExplorerTab.Ribbons = CType(16777216, AddinExpress.MSO.ADXRibbons)
        '
        'adxRibbonButtonSetup
        '
        Me.adxRibbonButtonSetup.Caption = "Options"
        Me.adxRibbonButtonSetup.Id = "adxRibbonButton_0abdca951c5440988bc51f5663b93e96"
        Me.adxRibbonButtonSetup.ImageMso = "ControlsGallery"
        Me.adxRibbonButtonSetup.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.adxRibbonButtonSetup.Ribbons = CType(1, AddinExpress.MSO.ADXRibbons)
        Me.adxRibbonButtonSetup.ScreenTip = "Edit discard points and options"
        Me.adxRibbonButtonSetup.SuperTip = "Edit the discard points that PrintPage1 uses to decide which text to discard and " & _
            "set other options"
        '
        'AdxKeyboardShortcut1
        '
        Me.AdxKeyboardShortcut1.ShortcutText = "Ctrl+1"
        Me.AdxKeyboardShortcut1.SupportedApps = AddinExpress.MSO.ADXOfficeHostApp.ohaOutlook
        '
        'AdxRibbonButtonFeedbackI
        '
        Me.AdxRibbonButtonFeedbackI.Caption = "Feedback"
        Me.AdxRibbonButtonFeedbackI.Id = "adxRibbonButton_f2d1283961794b389f52f10b9d636a93"
        Me.AdxRibbonButtonFeedbackI.ImageMso = "EnvelopesAndLabelsDialog"
        Me.AdxRibbonButtonFeedbackI.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonButtonFeedbackI.Ribbons = CType(1, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonButtonQuickPrintInspector
        '
        Me.AdxRibbonButtonQuickPrintInspector.Caption = "Quick (CTRL+Q)"
        Me.AdxRibbonButtonQuickPrintInspector.Id = "adxRibbonButton_a91706515d9f49f4bb68101b665b906a"
        Me.AdxRibbonButtonQuickPrintInspector.Image = 0
        Me.AdxRibbonButtonQuickPrintInspector.ImageList = Me.ImageList48
        Me.AdxRibbonButtonQuickPrintInspector.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonButtonQuickPrintInspector.Ribbons = CType(1, AddinExpress.MSO.ADXRibbons)
        Me.AdxRibbonButtonQuickPrintInspector.Size = CType(1, AddinExpress.MSO.ADXRibbonXControlSize)
        '
        'AdxKeyboardShortcutQ
        '
        Me.AdxKeyboardShortcutQ.ShortcutText = "Ctrl+Q"
        Me.AdxKeyboardShortcutQ.SupportedApps = AddinExpress.MSO.ADXOfficeHostApp.ohaOutlook
        '
        'AdxRibbonButtonHelp
        '
        Me.AdxRibbonButtonHelp.Caption = "Help"
        Me.AdxRibbonButtonHelp.Description = "View complete PrintPage1 documentation on the web site"
        Me.AdxRibbonButtonHelp.Id = "adxRibbonButton_e073a4f0c6e7444fa3886ba25b505334"
        Me.AdxRibbonButtonHelp.ImageMso = "TentativeAcceptInvitation"
        Me.AdxRibbonButtonHelp.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonButtonHelp.Ribbons = CType(1, AddinExpress.MSO.ADXRibbons)
        Me.AdxRibbonButtonHelp.ScreenTip = "Help"
        Me.AdxRibbonButtonHelp.SuperTip = "View complete documentation on the PrintPage1 web site"
        '
        'AdxRibbonCommandFilePrintMenu
        '
        Me.AdxRibbonCommandFilePrintMenu.Id = "adxRibbonCommand_cec19a5c043a438e85d883bc8247165d"
        Me.AdxRibbonCommandFilePrintMenu.IdMso = "FilePrint"
        Me.AdxRibbonCommandFilePrintMenu.Ribbons = CType(3, AddinExpress.MSO.ADXRibbons)
        '
        'ImageList16
        '
        Me.ImageList16.ImageStream = CType(resources.GetObject("ImageList16.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList16.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList16.Images.SetKeyName(0, "printer1-16.ico")
        '
        'AdxRibbonCommandPrint
        '
        Me.AdxRibbonCommandPrint.Id = "adxRibbonCommand_2f4a2607a07a4ccabd9083fba4220d15"
        Me.AdxRibbonCommandPrint.IdMso = "FilePrint"
        Me.AdxRibbonCommandPrint.Ribbons = CType(16777217, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonCommandQuickPrint
        '
        Me.AdxRibbonCommandQuickPrint.Id = "adxRibbonCommand_dc22513634884b8c90e4ef0066b2da9e"
        Me.AdxRibbonCommandQuickPrint.IdMso = "FilePrintQuick"
        Me.AdxRibbonCommandQuickPrint.Ribbons = CType(16777217, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonButtonPrintPage1E
        '
        Me.AdxRibbonButtonPrintPage1E.Caption = "Trimmed (CTRL+T)"
        Me.AdxRibbonButtonPrintPage1E.Id = "adxRibbonButton_36dda586a73b4b86b6d719486d601440E"
        Me.AdxRibbonButtonPrintPage1E.ImageList = Me.ImageList48
        Me.AdxRibbonButtonPrintPage1E.ImageMso = "FilePrintQuick"
        Me.AdxRibbonButtonPrintPage1E.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonButtonPrintPage1E.Ribbons = CType(16777216, AddinExpress.MSO.ADXRibbons)
        Me.AdxRibbonButtonPrintPage1E.ScreenTip = "Trim appended messages then print"
        Me.AdxRibbonButtonPrintPage1E.Size = CType(1, AddinExpress.MSO.ADXRibbonXControlSize)
        Me.AdxRibbonButtonPrintPage1E.SuperTip = "Shows the Trim & Print dialog box.  This will allow you to choose whether to disca" & _
            "rd previous messages appended to the end of the current message before printing."
        '
        'AdxKeyboardShortcutT
        '
        Me.AdxKeyboardShortcutT.ShortcutText = "Ctrl+T"
        Me.AdxKeyboardShortcutT.SupportedApps = AddinExpress.MSO.ADXOfficeHostApp.ohaOutlook
        '
        'AdxRibbonButtonPrintPage1Inspector
        '
        Me.AdxRibbonButtonPrintPage1Inspector.Caption = "Trimmed (CTRL+T)"
        Me.AdxRibbonButtonPrintPage1Inspector.Id = "adxRibbonButton_59019ceb1f18401fbdba103fded26082"
        Me.AdxRibbonButtonPrintPage1Inspector.Image = 0
        Me.AdxRibbonButtonPrintPage1Inspector.ImageList = Me.ImageList48
        Me.AdxRibbonButtonPrintPage1Inspector.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonButtonPrintPage1Inspector.Ribbons = CType(1, AddinExpress.MSO.ADXRibbons)
        Me.AdxRibbonButtonPrintPage1Inspector.ScreenTip = "Trim appended messages then print"
        Me.AdxRibbonButtonPrintPage1Inspector.Size = CType(1, AddinExpress.MSO.ADXRibbonXControlSize)
        '
        'adxRibbonButtonRequestLicence
        '
        Me.adxRibbonButtonRequestLicence.Caption = "Request licence "
        Me.adxRibbonButtonRequestLicence.Id = "adxRibbonButton_ff1998030959466caf5d2a70cf620b2b"
        Me.adxRibbonButtonRequestLicence.ImageMso = "FileDocumentEncrypt"
        Me.adxRibbonButtonRequestLicence.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.adxRibbonButtonRequestLicence.Ribbons = CType(1, AddinExpress.MSO.ADXRibbons)
        Me.adxRibbonButtonRequestLicence.ScreenTip = "Request a licence for PrintPage1"
        Me.adxRibbonButtonRequestLicence.Size = CType(1, AddinExpress.MSO.ADXRibbonXControlSize)
        Me.adxRibbonButtonRequestLicence.SuperTip = "Prepares an email to send a unique number from this machine to Midero Software" & _
            ".  Your licence will match this number."
        '
        'AdxBuiltInControlInspectorPrint
        '
        Me.AdxBuiltInControlInspectorPrint.CommandBar = Me.AdxOlInspectorMainMenu
        Me.AdxBuiltInControlInspectorPrint.ControlTag = "47465398-accf-43a8-bb52-bd2673695527"
        Me.AdxBuiltInControlInspectorPrint.Id = 4
        '
        'AdxOlInspectorMainMenu
        '
        Me.AdxOlInspectorMainMenu.CommandBarName = "Menu Bar"
        Me.AdxOlInspectorMainMenu.CommandBarTag = "4f222474-3e57-485c-a69a-c8026c64bb77"
        Me.AdxOlInspectorMainMenu.Controls.Add(Me.AdxInspectorFileMenu)
        Me.AdxOlInspectorMainMenu.Temporary = True
        Me.AdxOlInspectorMainMenu.UpdateCounter = 65
        '
        'AdxInspectorFileMenu
        '
        Me.AdxInspectorFileMenu.Caption = "File"
        Me.AdxInspectorFileMenu.ControlTag = "19d2ff45-1a97-4fa3-8bcf-4e94b46b0228"
        Me.AdxInspectorFileMenu.Id = 30002
        Me.AdxInspectorFileMenu.Temporary = True
        Me.AdxInspectorFileMenu.UpdateCounter = 6
        '
        'AdxBuiltInControlContextPrint
        '
        Me.AdxBuiltInControlContextPrint.CommandBar = Me.AdxContextMenuOL2003
        Me.AdxBuiltInControlContextPrint.ControlTag = "8f5665b5-a1dd-49c4-a887-e6ad85ac71f6"
        Me.AdxBuiltInControlContextPrint.Id = 2521
        '
        'AdxContextMenuOL2003
        '
        Me.AdxContextMenuOL2003.CommandBarName = "Context Menu"
        Me.AdxContextMenuOL2003.CommandBarTag = "000fab54-118c-47f0-97f7-23a86f165bcc"
        Me.AdxContextMenuOL2003.SupportedApp = AddinExpress.MSO.ADXOfficeHostApp.ohaOutlook
        Me.AdxContextMenuOL2003.SupportedApps = AddinExpress.MSO.ADXOfficeHostApp.ohaOutlook
        Me.AdxContextMenuOL2003.Temporary = True
        Me.AdxContextMenuOL2003.UpdateCounter = 15
        Me.AdxContextMenuOL2003.UseForRibbon = False
        '
        'AdxRibbonGroupInspector
        '
        Me.AdxRibbonGroupInspector.Caption = "PrintJust1"
        Me.AdxRibbonGroupInspector.Controls.Add(Me.adxRibbonButtonRequestLicence)
        Me.AdxRibbonGroupInspector.Controls.Add(Me.AdxRibbonButtonPrintPage1Inspector)
        Me.AdxRibbonGroupInspector.Controls.Add(Me.AdxRibbonButtonQuickPrintInspector)
        Me.AdxRibbonGroupInspector.Controls.Add(Me.adxRibbonButtonSetup)
        Me.AdxRibbonGroupInspector.Controls.Add(Me.AdxRibbonButtonFeedbackI)
        Me.AdxRibbonGroupInspector.Controls.Add(Me.AdxRibbonButtonHelp)
        Me.AdxRibbonGroupInspector.Id = "adxRibbonGroup_13023355bbd44317a7d592bffb6dac4d"
        Me.AdxRibbonGroupInspector.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonGroupInspector.Ribbons = CType(1, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonInspectorTab
        '
        Me.AdxRibbonInspectorTab.Controls.Add(Me.AdxRibbonGroupInspector)
        Me.AdxRibbonInspectorTab.Id = "adxRibbonTab_19b24abbad7c4aa491f7fb208cccc18a"
        Me.AdxRibbonInspectorTab.IdMso = "TabReadMessage"
        Me.AdxRibbonInspectorTab.Ribbons = CType(1, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonFilePrintPP1
        '
        Me.AdxRibbonFilePrintPP1.Caption = "Print (using PrintPage&1)"
        Me.AdxRibbonFilePrintPP1.Description = "Select print, number of copies, and whether to discard previous messages and othe" & _
            "r text to just print the latest message."
        Me.AdxRibbonFilePrintPP1.Id = "adxRibbonButton_f8cd159893c14f8986daef89cc301fcd"
        Me.AdxRibbonFilePrintPP1.ImageMso = "FilePrint"
        Me.AdxRibbonFilePrintPP1.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonFilePrintPP1.InsertBeforeIdMso = "FilePrint"
        Me.AdxRibbonFilePrintPP1.Ribbons = CType(3, AddinExpress.MSO.ADXRibbons)
        Me.AdxRibbonFilePrintPP1.ScreenTip = "Print using PrintPage1"
        '
        'AdxBuiltInControlInspectorStandardToolBarPrint
        '
        Me.AdxBuiltInControlInspectorStandardToolBarPrint.CommandBar = Nothing
        Me.AdxBuiltInControlInspectorStandardToolBarPrint.ControlTag = "8417b89b-dd35-4ee0-b021-b24f3a3c94c5"
        Me.AdxBuiltInControlInspectorStandardToolBarPrint.Id = 2521
        '
        'AdxBuiltInControlExplorerStandardToolbarPrint
        '
        Me.AdxBuiltInControlExplorerStandardToolbarPrint.CommandBar = Nothing
        Me.AdxBuiltInControlExplorerStandardToolbarPrint.ControlTag = "97082972-86e9-4bed-899d-3dc8f4914434"
        Me.AdxBuiltInControlExplorerStandardToolbarPrint.Id = 4
        '
        'AdxRibbonMenu2
        '
        Me.AdxRibbonMenu2.Caption = "AdxRibbonMenu2"
        Me.AdxRibbonMenu2.Controls.Add(Me.AdxRibbonFilePrintPP1)
        Me.AdxRibbonMenu2.Id = "adxRibbonMenu_409b94e776054f858a298e0e14a60992"
        Me.AdxRibbonMenu2.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonMenu2.Ribbons = CType(3, AddinExpress.MSO.ADXRibbons)
        Me.AdxRibbonMenu2.ScreenTip = "Ribbon menu"
        '
        'AdxRibbonOfficeMenu1
        '
        Me.AdxRibbonOfficeMenu1.Controls.Add(Me.AdxRibbonFilePrintSplitButton)
        Me.AdxRibbonOfficeMenu1.Ribbons = CType(3, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonFilePrintSplitButton
        '
        Me.AdxRibbonFilePrintSplitButton.Caption = "AdxRibbonSplitButton2"
        Me.AdxRibbonFilePrintSplitButton.Controls.Add(Me.AdxRibbonMenu2)
        Me.AdxRibbonFilePrintSplitButton.Id = "adxRibbonSplitButton_0f3563318fe442fb8fb895b7f7641fb7"
        Me.AdxRibbonFilePrintSplitButton.IdMso = "FilePrintMenu"
        Me.AdxRibbonFilePrintSplitButton.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonFilePrintSplitButton.Ribbons = CType(3, AddinExpress.MSO.ADXRibbons)
        Me.AdxRibbonFilePrintSplitButton.ScreenTip = "Split button"
        '
        'AdxKeyboardShortcutPrint
        '
        Me.AdxKeyboardShortcutPrint.ShortcutText = "Ctrl+P"
        Me.AdxKeyboardShortcutPrint.SupportedApps = AddinExpress.MSO.ADXOfficeHostApp.ohaOutlook
        '
        'AdxRibbonCommandPrintAttachment
        '
        Me.AdxRibbonCommandPrintAttachment.Id = "adxRibbonCommand_ef334ff8b8ca4eb9a777be0cb9753370"
        Me.AdxRibbonCommandPrintAttachment.IdMso = "PrintAttach"
        Me.AdxRibbonCommandPrintAttachment.Ribbons = CType(1048579, AddinExpress.MSO.ADXRibbons)
        '
        'AdxContextMenu1
        '
        Me.AdxContextMenu1.CommandBarTag = "e7e2232a-3db3-41b7-bfc3-80de72663f3c"
        Me.AdxContextMenu1.Controls.Add(Me.AdxCommandBarButtonContextMenu)
        Me.AdxContextMenu1.SupportedApps = AddinExpress.MSO.ADXOfficeHostApp.ohaNone
        Me.AdxContextMenu1.Temporary = True
        Me.AdxContextMenu1.UpdateCounter = 12
        '
        'AdxCommandBarButtonContextMenu
        '
        Me.AdxCommandBarButtonContextMenu.Caption = "TestcontextMenuButton"
        Me.AdxCommandBarButtonContextMenu.ControlTag = "5beebc6b-f88a-47cc-8a0c-a764ad393a8a"
        Me.AdxCommandBarButtonContextMenu.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxCommandBarButtonContextMenu.Temporary = True
        Me.AdxCommandBarButtonContextMenu.UpdateCounter = 5
        '
        'AddinModule
        '
        Me.AddinName = "PrintJust1"
        Me.HandleShortcuts = True
        Me.RegisterForAllUsers = True
        Me.SupportedApps = AddinExpress.MSO.ADXOfficeHostApp.ohaOutlook

    End Sub
#End Region

    Private Sub AddinModule_OnError(ByVal e As AddinExpress.MSO.ADXErrorEventArgs) Handles Me.OnError
        ' Errors raised inside Add-in Express go to the shared ErrorHandler with "Unknown" as the
        ' method context and no extra detail.
        ErrorHandler.Handle(e.ADXError, "Unknown", "")
    End Sub

#Region "Standard add-in startup events"

    Public Shared Shadows ReadOnly Property CurrentInstance() As AddinModule
        Get
            ' Shadows the base property to return this module's own type, so callers reach
            ' OutlookApp and the Friend members without a cast; the CType throws if the current
            ' instance is of another type.
            Return CType(AddinExpress.MSO.ADXAddinModule.CurrentInstance, AddinModule)
        End Get
    End Property

    Public ReadOnly Property OutlookApp() As Microsoft.Office.Interop.Outlook._Application
        Get
            ' The host object is cast to Outlook's _Application; SupportedApps, set in
            ' InitializeComponent, names Outlook as the only host.
            Return CType(Me.HostApplication, Microsoft.Office.Interop.Outlook._Application)
        End Get
    End Property

    Private Sub AddinModule_AddinInitialize(ByVal sender As System.Object, _
                                            ByVal e As System.EventArgs) _
                                            Handles MyBase.AddinInitialize
    End Sub

    Private Sub AddinModule_AddinStartupComplete(ByVal sender As Object, _
                                                ByVal e As System.EventArgs) _
                                                Handles MyBase.AddinStartupComplete
        ' AddinUtils.Init runs first, handing the utility library the Outlook application and this
        ' assembly's info; Log, Info and the other imported helpers are used only after it. Any
        ' exception in the outer block is reported and stops the remaining steps.
        Try
            'To prepare the DLL Add-in to be used, Initialise it with CurrentInstance.OutlookApp from this Outlook adn with the AssemblyInfo from this app

            AddinUtils.Init(CurrentInstance.OutlookApp, My.Application.Info)

            ' The first read of My.Settings sits here, so a ConfigurationException raised while
            ' loading the user settings is caught here and goes to Module1.HandleConfigError
            ' instead of the general handler.
            Try
                Log.List("Remembered printer: " & My.Settings.SelectedPrinterName)
                Log.BlankLine()

            Catch ex As System.Configuration.ConfigurationException
                Module1.HandleConfigError(ex)
            Catch ex As Exception
                ErrorHandler.Handle(ex, "", "")
            End Try

            'if restart needed then don't proceed with any other initialising
            If blnRestartNeeded Then
                ' With blnRestartNeeded set, the settings, caption, shortcut and temp-folder steps
                ' below are skipped; the Startup handler then quits Outlook, and the
                ' ExplorerActivate and folder-switch handlers return at once.
                Exit Sub
            End If

            CheckMySettingsAndUpgradeIfNecessary()

            ' Order matters: SetupKeyboardShortcuts fills ShortCutKeyForPP1 with "1" and
            ' ShortCutKeyForPP1Q with "Q" when they are empty, and
            ' SetButtonCaptionsToReflectShortcutOptions, which runs after it, builds captions from
            ' those values; the other way round, an empty setting would give a caption such as
            ' "PJ1 Dialog (CTRL+)".
            SetToolBarCaptionsAndTooltips()

            SetupKeyboardShortcuts()

            SetButtonCaptionsToReflectShortcutOptions()

            DeleteTempFoldersAndFilesOlderThanToday()

        Catch ex As System.Exception
            ErrorHandler.Handle(ex, "", "")
        End Try

    End Sub

    Private Sub adxOutlookEvents_Startup(ByVal sender As Object, ByVal e As System.EventArgs) _
                                        Handles adxOutlookEvents.Startup
        ' A pending restart ends the session here: Outlook is told to quit and none of the licence
        ' or registry steps run.
        If blnRestartNeeded Then
            OutlookApp.Quit()
            Exit Sub
        End If

        ' CheckLicence creates oLicence, so it has to come before the FirstRun test below and
        ' before anything else that reads the licence; it also sets the licence buttons'
        ' visibility.
        CheckLicence()

        Try
            ' The licence choice form appears only on an unlicensed first run, and
            ' UserChoosesToGetLicenceOrEvaluate clears and saves FirstRun, so it is shown once. If
            ' oLicence could not be created, reading Licenced throws and is reported under
            ' "initial Licence" instead of stopping startup.
            If Not oLicence.Licenced AndAlso My.Settings.FirstRun Then
                UserChoosesToGetLicenceOrEvaluate()
            End If
        Catch ex As Exception
            ErrorHandler.Handle(ex, "initial Licence", "")
        End Try

        LinkAdxBuiltInControlExplorerFilePrint()

        ' Fills Printer.MilliSecondsBeforeResettingPrinter and the two confirm-printer flags that
        ' LogSettings later reports.
        GetRegistrySettingsToControlChangingPrinter()

        VersionChecking.CheckForNewVersionAndShowMessageTheFirstTimeEachIsAvailble()

    End Sub

    ' Overloaded event which is fired when the Outlook Explorer instance is activated.

    Private Sub adxOutlookEvents_ExplorerActivate(ByVal sender As Object, ByVal explorer As Object) _
            Handles adxOutlookEvents.ExplorerActivate
        If blnRestartNeeded Then
            Exit Sub
        End If

        ' Everything inside runs once per session, on the first Explorer activation; later
        ' activations skip straight past it.
        If Not blnExplorerfirstActivationCompleted Then

            Try

                ' Event sinks for the default Sent Mail and Inbox folders are created here and
                ' released in AddinBeginShutdown.
                sentItemsEvents = New SentMailItemsEventsClass(Me)
                sentItemsEvents.ConnectTo(AddinExpress.MSO.ADXOlDefaultFolders.olFolderSentMail, True)

                inboxItemsEvents = New InboxItemsEventsClass(Me)
                inboxItemsEvents.ConnectTo(AddinExpress.MSO.ADXOlDefaultFolders.olFolderInbox, True)

                PrepareWordDocumentIfNeeded()
                ReadCompanySettingsFromRegistry()
                ImplementCompanySettings()

                ' Licence status goes to the web service at most once: after the call starts, the
                ' registry value is written as "true", so later activations and sessions find it
                ' set. When CallToWebServiceAllowed returns False the value is not written, and
                ' the same test repeats next session.
                If oLicence.Licenced And Not RegManager.BooleanFromRegValue(RegManager.RegKeyVersionDetailsHaveBeenRecordedOnWeb) Then
                    If CallToWebServiceAllowed() Then

                        oLicence.StartCallToWebServiceForLicenceStatus()
                        RegManager.Write(RegManager.RegKeyVersionDetailsHaveBeenRecordedOnWeb, "true")
                        My.Settings.Save()

                    End If
                End If


            Catch ex As System.Exception
                ErrorHandler.Handle(ex, "", "")
            End Try
            ' The flag is set outside the Try, so a failure in the setup above still marks it
            ' done; licence buttons, the settings summary and a log flush follow in either case.
            blnExplorerfirstActivationCompleted = True
            SetVisibilityOfLicencebuttons()
            LogSettings()

            Log.WriteToFile()
        End If

    End Sub

    ''' <summary>
    ''' Returns False when Info.UsersEmailDomain equals one hard-coded domain and True for every
    ''' other value, an empty domain included.
    ''' </summary>
    Private Function CallToWebServiceAllowed() As Boolean
        'so that the licence cannot be validated and calls to the web-service are not made
        If Info.UsersEmailDomain = "torvito.co.uk" Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' A new licence object replaces any earlier one on each call. Creation and the saved-licence
    ''' check are guarded separately, so a failure in either still reaches
    ''' SetVisibilityOfLicencebuttons, which shows the licence buttons when oLicence is Nothing.
    ''' </summary>
    Private Sub CheckLicence()
        Try
            oLicence = New CyviTia.clsLicence
        Catch ex As Exception
            ErrorHandler.Handle(ex, "creating oLicence", "")
        End Try

        Try
            oLicence.CheckLicence()
        Catch ex As Exception
            ErrorHandler.Handle(ex, "checking saved licence", "")
        End Try

        SetVisibilityOfLicencebuttons()
    End Sub

    ''' <summary>
    ''' OK on the form means the user wants a licence: UserChoseToEvaluate is cleared and
    ''' RequestLicence starts at once; any other result, closing the form included, records an
    ''' evaluation. FirstRun is cleared and saved in both cases so the form is not offered again.
    ''' </summary>
    Private Sub UserChoosesToGetLicenceOrEvaluate()
        Using frm As New GetLicenceOrEvaluateRadForm
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                My.Settings.UserChoseToEvaluate = False
                RequestLicence()
            Else
                My.Settings.UserChoseToEvaluate = True
            End If
        End Using
        My.Settings.FirstRun = False
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Licence buttons are visible when there is no licence object or it is unlicensed, and hidden
    ''' only when oLicence.Licenced is True.
    ''' </summary>
    Private Sub SetVisibilityOfLicencebuttons()
        Try
            If oLicence Is Nothing Then
                SetLicenceButtonVisibility(True)
            Else
                SetLicenceButtonVisibility(Not oLicence.Licenced)
            End If
        Catch ex As Exception
            ErrorHandler.Handle(ex, "", "")
        End Try


    End Sub

    ''' <summary>
    ''' The Inspector and the Explorer licence buttons always get the same value; each is checked
    ''' for Nothing first.
    ''' </summary>
    Private Sub SetLicenceButtonVisibility(ByVal visible As Boolean)

        If adxRibbonButtonRequestLicence IsNot Nothing Then
            adxRibbonButtonRequestLicence.Visible = visible
        End If

        If AdxRibbonButtonRequestLicenceE IsNot Nothing Then
            AdxRibbonButtonRequestLicenceE.Visible = visible
        End If

    End Sub

    ''' <summary>
    ''' Designer-time tips and group captions are replaced with text built from Info.ProductName, so
    ''' the product name lives in one place; for a product name of "Abc", both Quick buttons get the
    ''' ScreenTip "Abc Quick Print".
    ''' </summary>
    Private Sub SetToolBarCaptionsAndTooltips()

        Dim strDialogueBoxSuperTip As String = String.Format("The {0} dialogue box gives you the option to print the current email(s) without any appended emails or other discardable text.", Info.ProductName)

        AdxRibbonGroupExplorer.Caption = Info.ProductName
        AdxRibbonButtonPrintPage1Explorer.ScreenTip = String.Format("{0}: Dialogue box", Info.ProductName)
        AdxRibbonButtonPrintPage1Explorer.SuperTip = strDialogueBoxSuperTip
        AdxRibbonButtonQuickPrintExplorer.ScreenTip = String.Format("{0} Quick Print", Info.ProductName)
        AdxRibbonButtonQuickPrintExplorer.SuperTip = "Quick print trims off discardable text and prints a single copy on the default prin" & _
            "ter without a dialogue box."


        AdxRibbonGroupInspector.Caption = Info.ProductName
        AdxRibbonButtonPrintPage1Inspector.ScreenTip = String.Format("{0}: Dialogue box", Info.ProductName)
        AdxRibbonButtonPrintPage1Inspector.SuperTip = strDialogueBoxSuperTip
        AdxRibbonButtonQuickPrintInspector.ScreenTip = String.Format("{0} Quick Print", Info.ProductName)
        AdxRibbonButtonQuickPrintInspector.SuperTip = "Quick print trims off discardable text and prints a single copy on the default prin" & _
            "ter without a dialogue box."

        Dim strOptionsScreenTip As String = String.Format("{0} options", Info.ProductName)

        adxRibbonButtonSetup.ScreenTip = strOptionsScreenTip
        AdxRibbonButtonSetupE.ScreenTip = strOptionsScreenTip
        adxRibbonButtonSetup.SuperTip = "Here you can alter the way controls behave, edit discard points and set other optio" & _
            "ns."
        AdxRibbonButtonSetupE.SuperTip = "Here you can alter the way controls behave, edit discard points and set other optio" & _
            "ns."

    End Sub

    ''' <summary>
    ''' The three strKeyboardShortcut... strings are shared state that both the stored
    ''' ShortcutPAction setting and AdxKeyboardShortcutPrint_Action are compared with, so they must
    ''' be built before Ctrl+P is handled. Two of them contain Info.ProductName, so a stored action
    ''' written under another product name matches none of them.
    ''' </summary>
    Private Sub SetupKeyboardShortcuts()

        strKeyboardShortcutActionOutlook = "Outlook's standard print method"


        strKeyboardShortcutPActionPP1 = String.Format("{0} showing its dialogue box", Info.ProductName)
        strKeyboardShortcutPActionPP1Quick = String.Format("{0}'s Quick Print method", Info.ProductName)

        ' When the user chose Outlook's own method, the add-in's Ctrl+P shortcut is disabled and
        ' the key press is left to Outlook; any other stored value, empty included, keeps it
        ' enabled.
        If My.Settings.ShortcutPAction = strKeyboardShortcutActionOutlook Then
            AdxKeyboardShortcutPrint.Enabled = False
        Else
            AdxKeyboardShortcutPrint.Enabled = True
        End If

        'there is already the action (built  in) that we now use and some of the setting are not used by the addin
        'instead a new setting, ShortcutPAction, with default's 'Outlook's Standard print methoc', is used

        If String.IsNullOrEmpty(My.Settings.ShortCutKeyForPP1) Then
            ' An empty key setting defaults to "1", which the Select below turns into Ctrl+1 on
            ' and Ctrl+T off.
            My.Settings.ShortCutKeyForPP1 = "1"
        End If

        ' "1" and "T" are mutually exclusive, "none" turns both off, and any other value leaves
        ' both shortcuts as they were.
        Select Case My.Settings.ShortCutKeyForPP1

            Case Is = "1"

                AdxKeyboardShortcut1.Enabled = True
                AdxKeyboardShortcutT.Enabled = False

            Case Is = "T"

                AdxKeyboardShortcut1.Enabled = False
                AdxKeyboardShortcutT.Enabled = True

            Case Is = "none"

                AdxKeyboardShortcut1.Enabled = False
                AdxKeyboardShortcutT.Enabled = False

        End Select

        If String.IsNullOrEmpty(My.Settings.ShortCutKeyForPP1Q) Then
            ' The quick-print key defaults to "Q"; only "Q" and "none" are recognised below, and
            ' other values leave Ctrl+Q unchanged.
            My.Settings.ShortCutKeyForPP1Q = "Q"
        End If

        Select Case My.Settings.ShortCutKeyForPP1Q

            Case Is = "Q"

                AdxKeyboardShortcutQ.Enabled = True

            Case Is = "none"

                AdxKeyboardShortcutQ.Enabled = False

        End Select

    End Sub

    ''' <summary>
    ''' Example: ShortCutKeyForPP1 = "T" gives "PJ1 Dialog (CTRL+T)" and ShortCutKeyForPP1Q = "none"
    ''' gives "Quick Print". The same two captions go to the Explorer and Inspector buttons.
    ''' </summary>
    Private Sub SetButtonCaptionsToReflectShortcutOptions()

        Dim strShortCutKeyPP1 As String
        Dim strShortCutKeyPP1Q As String

        If My.Settings.ShortCutKeyForPP1 = "none" Then
            strShortCutKeyPP1 = "PJ1 Dialog"
        Else
            strShortCutKeyPP1 = String.Format("PJ1 Dialog (CTRL+{0})", My.Settings.ShortCutKeyForPP1)
        End If

        If My.Settings.ShortCutKeyForPP1Q = "none" Then
            strShortCutKeyPP1Q = "Quick Print"
        Else
            strShortCutKeyPP1Q = String.Format("Quick Print (CTRL+{0})", My.Settings.ShortCutKeyForPP1Q)
        End If

        AdxRibbonButtonPrintPage1Explorer.Caption = strShortCutKeyPP1
        AdxRibbonButtonPrintPage1Inspector.Caption = strShortCutKeyPP1
        AdxRibbonButtonQuickPrintInspector.Caption = strShortCutKeyPP1Q
        AdxRibbonButtonQuickPrintExplorer.Caption = strShortCutKeyPP1Q


    End Sub

    ''' <summary>
    ''' Reads three registry values into shared printer state. strMethod records the step in
    ''' progress so the error report names the read that failed, and the Catch lists every value
    ''' read so far.
    ''' </summary>
    Private Sub GetRegistrySettingsToControlChangingPrinter()

        Dim msDelay As Integer
        Dim strDelay As String = String.Empty
        Dim strMsg As String = String.Empty

        Dim strConfirmPrinter As String = String.Empty
        Dim strConfirmPrinterBackToDefault As String = String.Empty
        Dim strMethod As String = String.Empty

        Try

            ''we are using milliseconds because PJ1Pro requires it.
            ''however as I don't like making more work than nessary I have added a conversion so that ...Seconds delay entry is not looked for

            strMethod = "Getting pause"
            strDelay = RegManager.Read("MilliSecondsBeforePrinterReset")

            ' A missing or empty delay means no pause (0 ms); other text goes through
            ' Convert.ToInt32, so "1500" gives 1500 ms, while a non-numeric value throws, skipping
            ' both confirm flags below and leaving them at their earlier values.
            If String.IsNullOrEmpty(strDelay) Then
                msDelay = 0
            Else
                Log.Record("Registry entry MilliSecondsBeforePrinterReset: " & strDelay)
                msDelay = Convert.ToInt32(strDelay)
            End If

            Printer.MilliSecondsBeforeResettingPrinter = msDelay

            strMethod = "Getting ConfirmChangeOfPrinteFromDefault"
            strConfirmPrinter = RegManager.Read(regKeyNameRequireUserToConfirmChangeOfPrinterFromDefault)

            ' Only the text "true", in any letter case and with surrounding spaces trimmed, turns
            ' the requirement on; every other value, empty included, turns it off and is logged.
            ' The back-to-default flag below follows the same rule.
            If strConfirmPrinter.ToLower.Trim = "true" Then
                blnRequireUserToConfirmChangeOfPrinterFromDefault = True
            Else
                Log.Record("Registry entry ConfirmChangeOfPrinteFromDefault: " & strConfirmPrinter)
                blnRequireUserToConfirmChangeOfPrinterFromDefault = False
            End If

            strMethod = "ConfirmChangeOfPrinterBackToDefault"
            strConfirmPrinterBackToDefault = RegManager.Read(regKeyNameRequireUserToConfirmChangeOfPrinterBackToDefault)

            If strConfirmPrinterBackToDefault.ToLower.Trim = "true" Then
                blnRequireUserToConfirmChangeOfPrinterBackToDefault = True
            Else
                Log.Record("Registry entry ConfirmChangeOfPrinterBackToDefault: " & strConfirmPrinterBackToDefault)
                blnRequireUserToConfirmChangeOfPrinterBackToDefault = False
            End If

        Catch ex As Exception
            strMsg = "Pause: " & strDelay
            strMsg = strMsg & vbNewLine & "ConfirmChangeOfPrinteFromDefault: " & strConfirmPrinter
            strMsg = strMsg & vbNewLine & "ConfirmChangeOfPrinterBackToDefault: " & strConfirmPrinterBackToDefault

            ErrorHandler.Handle(ex, strMethod, strMsg)
        End Try

    End Sub


    ''' <summary>
    ''' Writes a settings summary to the log, listing only flags that are on (plus
    ''' PrintPP1FooterOnTruncatedEmails when it is off) and text settings that are not empty, so a
    ''' short list means mostly default settings. Runs after the first Explorer activation and after
    ''' the options form closes.
    ''' </summary>
    Private Sub LogSettings()

        Dim oSetting = My.Settings

        Log.BlankLine()
        Log.List("*** Company Options ***")
        Log.List("All company options are off unless stated.")

        If oSetting.CompanyOptionBlockExplanationOnPrintOuts Then
            Log.List("CompanyOptionBlockExplanationOnPrintOuts is on.")
        End If

        If oSetting.CompanyOptionBlockPrintAttachments Then
            Log.List("CompanyOptionBlockPrintAttachments is on.")
        End If

        If oSetting.CompanyOptionBlockPrintOnArrival Then
            Log.List("CompanyOptionBlockPrintOnArrival is on.")
        End If

        If oSetting.CompanyOptionBlockRememberPrintAttachments Then
            Log.List("CompanyOptionBlockRememberPrintAttachments is on.")
        End If


        If oSetting.CompanyOptionBlockUseOfWord Then
            Log.List("CompanyOptionBlockUseOfWord is on.")
        End If


        If oSetting.CompanyOptionEnforceDoubleSidePrinting Then
            Log.List("CompanyOptionEnforceDoubleSidePrinting is on.")
        End If

        If oSetting.CompanyOptionEnforceInterceptOutlookPrintCommands Then
            Log.List("CompanyOptionEnforceInterceptOutlookPrintCommands is on.")
        End If


        If oSetting.CompanyOptionEnforcePrintPagesOnByDefault Then
            Log.List("CompanyOptionEnforcePrintPagesOnByDefault is on.")
        End If

        If oSetting.CompanyOptionEnforceTreatAllMessagesAsReadOnly Then
            Log.List("EnforceTreatAllMessagesAsReadOnly is on.")
        End If


        If oSetting.CompanyOptionEnforceCustomizedFooter Then
            Log.List("CompanyOptionEnforceCustomizedFooter is on.")
        End If

        If blnRequireUserToConfirmChangeOfPrinterFromDefault Then
            Log.List("blnRequireUserToConfirmChangeOfPrinterFromDefault is on")
        End If

        If blnRequireUserToConfirmChangeOfPrinterBackToDefault Then
            Log.List("blnRequireUserToConfirmChangeOfPrinterBackToDefault is on")
        End If


        Log.BlankLine()
        Log.List("*** User options ***")
        Log.List("All user options are at their default unless stated.")

        If Not String.IsNullOrEmpty(oSetting.CustomerCompanyName) Then
            Log.List("CompanyName is " & oSetting.CustomerCompanyName)
        End If

        If Not String.IsNullOrEmpty(oSetting.CustomizedFooter) Then
            Log.List("CustomizedFooter is '" & oSetting.CustomizedFooter & "'.")
        End If

        If oSetting.DoubleSidedPrinting Then
            Log.List("DoubleSidedPrinting is on.")
        End If


        If oSetting.InterceptBuiltInPrintCommands Then
            Log.List("InterceptBuiltInPrintCommands is on.")
        End If

        If oSetting.PrintAttachments Then
            Log.List("PrintAttachments is on.")
        End If

        If oSetting.PrintOnArrival Then
            Log.List("PrintOnArrival is on.")
        End If


        If oSetting.PrintOnSend Then
            Log.List("PrintOnSend is on.")
        End If

        If oSetting.PrintPagesOnByDefault Then
            Log.List("PrintPagesOnByDefault is on.")
        End If


        If Not oSetting.PrintPP1FooterOnTruncatedEmails Then
            Log.List("PrintPP1FooterOnTruncatedEmails is off.")
        End If

        If oSetting.CalculateSavings Then
            Log.List("CalculateSavings is on.")
        End If

        If Not String.IsNullOrEmpty(oSetting.ShortCutKeyForPP1) Then
            Log.List("ShortCutKeyForPP1 is " & oSetting.ShortCutKeyForPP1)
        End If

        If Not String.IsNullOrEmpty(oSetting.ShortCutKeyForPP1Q) Then
            Log.List("ShortCutKeyForPP1Q is " & oSetting.ShortCutKeyForPP1Q)
        End If

        If Not String.IsNullOrEmpty(oSetting.ShortcutPAction) Then
            Log.List("ShortcutPAction is " & oSetting.ShortcutPAction)
        End If


        Log.BlankLine()

        oSetting = Nothing


    End Sub

    ' Overloaded event which is fired when the active Explorer changes to a different folder.
    Private Sub adxOutlookEvents_ExplorerFolderSwitch(ByVal sender As Object, ByVal explorer As Object) _
                                           Handles adxOutlookEvents.ExplorerFolderSwitch
        ' Folder switches are ignored while a restart is pending.
        If blnRestartNeeded Then
            Exit Sub
        End If

        If OutlookApp.ActiveExplorer Is Nothing Then

        Else

            Dim olExplorer As Outlook.Explorer = Nothing
            Dim olFolder As Outlook.MAPIFolder = Nothing
            Dim strFolderName As String = String.Empty

            ' The Explorer and folder COM references are released before leaving; only the folder
            ' name is kept, for the log and the Sent Items test. Read-only status is worked out
            ' before interception is recomputed for the new folder.
            olExplorer = OutlookApp.ActiveExplorer

            If olExplorer IsNot Nothing Then
                olFolder = olExplorer.CurrentFolder

                If olFolder IsNot Nothing Then
                    strFolderName = olFolder.Name

                    CheckWhetherCurrentFolderIsReadOnly()
                    SetWhetherBuiltinControlsUsePP1()
                    Marshal.ReleaseComObject(olFolder)
                End If
                Marshal.ReleaseComObject(olExplorer)
            End If

            Log.BlankLine()
            Log.Record("adxOutlookEvents_ExplorerFolderSwitch to " & strFolderName)

            ' Exact, case-sensitive comparison with the display name, so any differently named
            ' sent folder leaves blnCurrentFolderIsSentItems False; when no folder was found the
            ' name stays empty and the flag is False too.
            If strFolderName = "Sent Items" Then
                blnCurrentFolderIsSentItems = True
            Else
                blnCurrentFolderIsSentItems = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Every folder whose name does not start with "Inbox" is read-only. For the Inbox the default
    ''' is not read-only, the company option forces read-only, and otherwise the user's choice
    ''' applies only once TreatAllMessagesOptionHasBeenChanged is set: TreatAllMessagesAsReadOnly
    ''' when licensed, TreatAllMessagesAsReadOnlyDuringEvaluation when not. Example: licensed,
    ''' option changed, TreatAllMessagesAsReadOnly False gives False.
    ''' </summary>
    Private Sub CheckWhetherCurrentFolderIsReadOnly()

        ' StartsWith is case-sensitive, so a folder named "Inbox - Archive" counts as the Inbox
        ' while "inbox" does not.
        If OLUtils.CurrentFolderName().StartsWith("Inbox") Then

            folderIsReadOnly = False

            If My.Settings.CompanyOptionEnforceTreatAllMessagesAsReadOnly Then
                folderIsReadOnly = True
            Else
                If My.Settings.TreatAllMessagesOptionHasBeenChanged Then
                    If oLicence.Licenced Then
                        If My.Settings.TreatAllMessagesAsReadOnly Then
                            folderIsReadOnly = True
                        Else
                            folderIsReadOnly = False
                        End If
                    Else
                        If My.Settings.TreatAllMessagesAsReadOnlyDuringEvaluation Then
                            folderIsReadOnly = True
                        Else
                            folderIsReadOnly = False
                        End If
                    End If
                End If
            End If

            ' Visiting the Inbox sets blnInboxHasBeenVisited; ShowSetupForm clears it just before
            ' calling this method again.
            blnInboxHasBeenVisited = True

        Else
            folderIsReadOnly = True

        End If

        Log.Record("Folder treated as Read-Only: " & folderIsReadOnly.ToString)

    End Sub


    'The procedure below shows how to use the AddinExpress.MSO.ADXOlInspector_EventHandler event sink to 
    '  handle the AddinExpress.MSO.ADXOutlookAppEvents.InspectorActivate event
    Private Sub adxOutlookEvents_InspectorActivate(ByVal sender As Object, ByVal inspector As Object, _
    ByVal folderName As String) Handles adxOutlookEvents.InspectorActivate

        ' blnInspectorHasFocus is what the Quick buttons, keyboard shortcuts and ribbon commands
        ' read to choose between the open item and the Explorer selection; activation leaves it
        ' unchanged while blnCalculatingStatsInProgress is set.
        If Not blnCalculatingStatsInProgress Then

            blnInspectorHasFocus = True

        End If

    End Sub

    Private Sub adxOutlookEvents_InspectorClose(ByVal sender As System.Object, ByVal inspector As Object, ByVal folderName As String) Handles adxOutlookEvents.InspectorClose
        ' Closing or deactivating an inspector sends later focus-routed print commands back to the
        ' Explorer selection.
        blnInspectorHasFocus = False
    End Sub

    Private Sub adxOutlookEvents_InspectorDeactivate(ByVal sender As System.Object, ByVal inspector As Object, ByVal folderName As String) Handles adxOutlookEvents.InspectorDeactivate
        blnInspectorHasFocus = False
    End Sub

    Private Sub adxOutlookEvents_ItemContextMenuDisplay(ByVal sender As System.Object, _
                                    ByVal commandBar As Object, ByVal target As Object) _
                                     Handles adxOutlookEvents.ItemContextMenuDisplay
        Dim Ctrl As Office.CommandBar
        Dim Button As Office.CommandBarButton
        Dim obj As Object

        ' Only Outlook major version 12 is handled; other versions leave btnContextPrint2007 as it
        ' was.
        If Info.OutlookMajorVersion = 12 Then

            Ctrl = CType(commandBar, Office.CommandBar)
            'Set btnContextPrint2007 Control
            For Each obj In Ctrl.Controls
                If TypeOf obj Is Office.CommandBarButton Then
                    Button = CType(obj, Office.CommandBarButton)
                    ' Every control in the menu is checked, so if more than one button has Id 2521
                    ' the last one found is kept.
                    If Button.Id = 2521 Then
                        btnContextPrint2007 = Button
                    End If
                End If
            Next

        End If

    End Sub

#End Region

    Private Sub tbbInfo_Click(ByVal sender As Object)
        ShowInfo()
    End Sub
    Private Sub itbbInfo_Click(ByVal sender As Object)
        ShowInfo()
    End Sub

    Private Sub AdxRibbonButtonAbout_OnClick(sender As Object, control As AddinExpress.MSO.IRibbonControl, pressed As Boolean) Handles AdxRibbonButtonAbout.OnClick
        ShowInfo()
    End Sub

    Private Sub ShowInfo()

        ' The About box is shown modally and disposed by the Using block.
        Using frm As New frmAbout()
            frm.ShowDialog()
        End Using

    End Sub


    Private Sub tbbFeedback_Click(ByVal sender As Object)
        SendFeedback()
    End Sub
    Private Sub itbbFeedback_Click(ByVal sender As Object)
        SendFeedback()
    End Sub

    Private Sub AdxRibbonButtonFeedbackI_OnClick(sender As Object, control As AddinExpress.MSO.IRibbonControl, pressed As Boolean) Handles AdxRibbonButtonFeedbackI.OnClick
        SendFeedback()
    End Sub

    Private Sub AdxRibbonButtonFeedbackE_OnClick(sender As Object, control As AddinExpress.MSO.IRibbonControl, pressed As Boolean) Handles AdxRibbonButtonFeedbackE.OnClick
        SendFeedback()
    End Sub


    Private Sub SendFeedback()

        ' The log is flushed first because SendEmail attaches the log file to feedback mail when
        ' it exists, so the attachment holds the entries up to this point. SelectedEmailPurpose is
        ' shared state set before the call.
        Log.WriteToFile()
        SelectedEmailPurpose = EmailPurpose.Feedback
        SendEmail(SelectedEmailPurpose, True)

    End Sub

    Private Sub tbbPrintPage1_Click(ByVal sender As Object)
        Log.NewMethod("*** tbbPrintPage1_Click ***")
        LogPrintJobNumber()
        Log.WriteToFile()   'Ensures that all logs to this left-click procedure are written to log straight away and in right order
        PrintSelectedMessages(True)
        Log.EndMethod()
        Log.WriteToFile()
    End Sub
    Private Sub itbbPrintPage1_Click(ByVal sender As Object)
        Log.NewMethod("*** itbbPrintPage1_Click ***")
        LogPrintJobNumber()
        Log.WriteToFile()

        PrintMessageInInspector(True)

        Log.EndMethod()
        Log.WriteToFile()
    End Sub

    ''' <summary>
    ''' Always prints the item open in the active inspector with the dialogue; unlike the Quick
    ''' buttons it does not consult blnInspectorHasFocus.
    ''' </summary>
    Private Sub AdxRibbonButtonPrintPage1Inspector_OnClick(ByVal sender As System.Object, ByVal control As AddinExpress.MSO.IRibbonControl, ByVal pressed As Boolean) Handles AdxRibbonButtonPrintPage1Inspector.OnClick
        Log.NewMethod("*** adxRibbonButtonPrint_OnClick ***")
        LogPrintJobNumber()
        Log.WriteToFile()
        PrintMessageInInspector(True)
        Log.EndMethod()
        Log.WriteToFile()
    End Sub

    ''' <summary>
    ''' The Explorer dialogue button always works on the Explorer selection, showing the dialogue
    ''' once before the first message.
    ''' </summary>
    Private Sub AdxRibbonButtonPrintPage1Explorer_OnClick(ByVal sender As System.Object, ByVal control As AddinExpress.MSO.IRibbonControl, ByVal pressed As Boolean) Handles AdxRibbonButtonPrintPage1Explorer.OnClick
        Log.NewMethod("*** adxRibbonButtonPrintPage1E_OnClick ***")

        LogPrintJobNumber()

        Log.WriteToFile()

        PrintSelectedMessages(True)

        Log.EndMethod()
        Log.WriteToFile()
    End Sub

    ''' <summary>
    ''' Both Quick buttons share one rule: no dialogue, printing the open item when an inspector has
    ''' focus and the Explorer selection otherwise.
    ''' </summary>
    Private Sub AdxRibbonButtonQuickPrintExplorer_OnClick(ByVal sender As System.Object, ByVal control As AddinExpress.MSO.IRibbonControl, ByVal pressed As Boolean) Handles AdxRibbonButtonQuickPrintExplorer.OnClick
        LogPrintJobNumber()
        Log.NewMethod("*** AdxRibbonButtonQuickPrintExplorer_OnClick ***")
        Log.WriteToFile()
        If blnInspectorHasFocus Then
            PrintMessageInInspector(False)

        Else
            PrintSelectedMessages(False)
        End If
        Log.EndMethod()
        Log.WriteToFile()
    End Sub
    Private Sub AdxRibbonButtonQuickPrintInspector_OnClick(ByVal sender As System.Object, ByVal control As AddinExpress.MSO.IRibbonControl, ByVal pressed As Boolean) Handles AdxRibbonButtonQuickPrintInspector.OnClick
        Log.NewMethod("*** AdxRibbonButtonQuickPrintInspector_OnClick ***")
        LogPrintJobNumber()
        Log.WriteToFile()
        If blnInspectorHasFocus Then
            PrintMessageInInspector(False)

        Else
            PrintSelectedMessages(False)
        End If
        Log.EndMethod()
        Log.WriteToFile()
    End Sub

    Private Sub tbbQuickPrint_Click(ByVal sender As Object)
        Log.NewMethod("*** tbbQuickPrint_Click ***")
        LogPrintJobNumber()
        Log.WriteToFile()
        PrintSelectedMessages(False)
        Log.EndMethod()
        Log.WriteToFile()
    End Sub

    Private Sub itbbQuickPrint_Click(ByVal sender As Object)
        Log.NewMethod("*** itbbQuickPrint_Click ***")
        LogPrintJobNumber()
        Log.WriteToFile()


        PrintMessageInInspector(False)

        Log.EndMethod()
        Log.WriteToFile()
    End Sub

    Private Sub tbbRequestLicence_Click(ByVal sender As Object)
        RequestLicence()
    End Sub

    Private Sub adxRibbonButtonRequestLicence_OnClick(sender As Object, control As AddinExpress.MSO.IRibbonControl, pressed As Boolean) Handles adxRibbonButtonRequestLicence.OnClick
        RequestLicence()
    End Sub

    Private Sub adxRibbonButtonRequestLicenceE_OnClick(sender As Object, control As AddinExpress.MSO.IRibbonControl, pressed As Boolean) Handles AdxRibbonButtonRequestLicenceE.OnClick
        RequestLicence()
    End Sub

    Friend Sub RequestLicence()

        ' Without an SMTP address for the user nothing is requested and only a log entry is
        ' written.
        If String.IsNullOrEmpty(Info.UsersSMTPAddress) AndAlso String.IsNullOrEmpty(Info.UsersSMTPAddress) Then
            Log.Record("Leaving Request Licence because there is no email address")
            Exit Sub
        End If

        ' frmWebService runs modally; when it closes with Tag "Cancel" the licence object's
        ' web-service call is cancelled, and any other Tag, or none, lets it stand.
        Dim frm As New frmWebService
        frm.ShowDialog()
        If frm.Tag IsNot Nothing AndAlso Not String.IsNullOrEmpty(frm.Tag.ToString) Then
            If frm.Tag.ToString = "Cancel" Then
                If oLicence IsNot Nothing Then
                    oLicence.CancelWebServiceCall()
                End If
            End If
        End If

        ' Fallback: when the user is still unlicensed and the licence object recorded a problem
        ' calling the web service, answering Yes sends the licence request by email straight away,
        ' without showing it first.
        If Not oLicence.Licenced AndAlso oLicence.ProblemCallingWebService Then
            If MessageBox.Show(String.Format("There seems to have been a problem contacting the {0} licence service." & vbNewLine & vbNewLine & _
                            "Do you want to send an email to request a licence instead?", Info.ProductName), "Licencing Service", _
                            MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                SendEmail(EmailPurpose.RequestPP1Licence, False)
            End If
        End If

        ' Button visibility and the saved settings are refreshed on every path that gets this far.
        SetVisibilityOfLicencebuttons()

        My.Settings.Save()

    End Sub

    Private Sub tbbDiscardPoints_Click(ByVal sender As Object)
        ShowSetupForm()
    End Sub
    Private Sub itbbSetup_Click(ByVal sender As Object)
        ShowSetupForm()
    End Sub

    Private Sub adxRibbonButtonSetup_OnClick(sender As Object, control As AddinExpress.MSO.IRibbonControl, pressed As Boolean) Handles adxRibbonButtonSetup.OnClick
        ShowSetupForm()
    End Sub

    Private Sub AdxRibbonButtonSetupE_OnClick(sender As System.Object, control As AddinExpress.MSO.IRibbonControl, pressed As Boolean) Handles AdxRibbonButtonSetupE.OnClick
        ShowSetupForm()
    End Sub


    ''' <summary>
    ''' Shows the options form, then re-applies everything it can change, in order: Word document
    ''' preparation, the settings log, interception of Outlook's print commands, licence buttons,
    ''' shortcuts, button captions (which need the shortcut defaults), and finally the read-only
    ''' state of the current folder. A failure showing the form is reported and the re-apply steps
    ''' still run.
    ''' </summary>
    Private Sub ShowSetupForm()

        Dim frm As OptionsRadForm = Nothing

        Try
            frm = New OptionsRadForm
            frm.ShowDialog()
        Catch ex As Exception
            ErrorHandler.Handle(ex, "", "")
        End Try

        If My.Settings.PrintPagesOptionAvailable Then
            PrepareWordDocumentIfNeeded()
        End If

        ' Close and Dispose run after the Try so the form is released even when ShowDialog threw;
        ' frm is Nothing only if the constructor failed.
        If frm IsNot Nothing Then
            frm.Close()
            frm.Dispose()
        End If

        Log.Record("User used options form")

        LogSettings()

        SetWhetherBuiltinControlsUsePP1()

        SetVisibilityOfLicencebuttons()

        SetupKeyboardShortcuts()

        SetButtonCaptionsToReflectShortcutOptions()

        ' Clearing blnInboxHasBeenVisited before the check means it ends True only if the current
        ' folder is the Inbox.
        blnInboxHasBeenVisited = False
        CheckWhetherCurrentFolderIsReadOnly()


    End Sub

    Private Sub tbbHelp_Click(ByVal sender As Object)
        ShowDocumentationOnWeb()
    End Sub
    Private Sub itbbHelp_Click(ByVal sender As Object)
        ShowDocumentationOnWeb()
    End Sub

    Private Sub AdxRibbonButtonHelp_OnClick(sender As Object, control As AddinExpress.MSO.IRibbonControl, pressed As Boolean) Handles AdxRibbonButtonHelp.OnClick
        ShowDocumentationOnWeb()
    End Sub

    Private Sub AdxRibbonButtonHelpE_OnClick(ByVal sender As System.Object, ByVal control As AddinExpress.MSO.IRibbonControl, ByVal pressed As Boolean) Handles AdxRibbonButtonHelpE.OnClick
        ShowDocumentationOnWeb()
    End Sub

    Private Shared Sub ShowDocumentationOnWeb()

        ' Process.Start with SupportWebAddress opens it with the system's registered handler,
        ' normally the default browser.
        Process.Start(SupportWebAddress)

    End Sub


#Region "Send Email"

    ''' <summary>
    ''' Builds a new mail in the shared olMail field according to Purpose, an EmailPurpose value
    ''' passed as a string. To defaults to the support address; each purpose sets a subject, an
    ''' optional prompt and an optional body, usually Info.EnvironmentSummary. The prompt appears
    ''' first if there is one, then the mail is either displayed for the user to finish or sent at
    ''' once, and the COM reference is released at the end.
    ''' </summary>
    Private Sub SendEmail(ByVal Purpose As String, ByVal DisplayBeforeSend As Boolean)
        'displays a prepared email for the user to add the message and send.

        Try
            olMail = OutlookApp.CreateItem(Outlook.OlItemType.olMailItem)
        Catch ex As Exception
            MsgBox(ex.StackTrace, , Info.ProductName & " error: " & ex.Message)
        End Try

        'create shortcuts for various properties of the new email.
        Dim strTo As String = Info.SupportEmailAddress
        Dim strSubject As String = ""
        Dim strBody As String = ""
        Dim strPopupMsg As String = ""
        ' Purpose values not listed below keep the defaults: support address, empty subject, no
        ' prompt and no body.
        Select Case Purpose

            Case EmailPurpose.Feedback


                strSubject = "Feedback about " & Info.ProductName
                strPopupMsg = "An email has been prepared for you." & vbNewLine & vbNewLine & "Just enter the details of your feedback and send it."

                If File.Exists(Log.FilePath) Then
                    ' Attached by value at position 1 under the log's own file name; when the log
                    ' file does not exist yet the mail goes without it.
                    olMail.Attachments.Add(Log.FilePath, Outlook.OlAttachmentType.olByValue, 1, Log.FileName)
                End If

            Case EmailPurpose.ReportProblem

                strSubject = "Reporting a problem with " & Info.ProductName
                strPopupMsg = "An email has been prepared for you." & vbNewLine & vbNewLine & "Just enter the details of the problem you have encountered and send" & _
                        " it."
                strBody = Info.EnvironmentSummary


            Case EmailPurpose.SuggestImprovement

                strSubject = "Suggesting an improvement or extra feature for " & Info.ProductName
                strPopupMsg = "An email has been prepared for you." & vbNewLine & vbNewLine & "Just enter the details of the improvement or new feature you woul" & _
                        "d like to suggest and send it."
                strBody = Info.EnvironmentSummary


            Case EmailPurpose.Praise

                strSubject = "Praise for " & Info.ProductName
                strPopupMsg = "An email has been prepared for you." & vbNewLine & vbNewLine & "Just enter what you want to praise and send it."
                strBody = Info.EnvironmentSummary


            Case EmailPurpose.RecommendToContact

                ' The only purpose with no recipient: the user fills in the contacts.
                strTo = ""
                strSubject = "A recommendation"
                strPopupMsg = "An email has been prepared for you." & vbNewLine & vbNewLine & "Just enter address of the contact(s) you want to tell about " & Info.ProductName & " and personalise the message as appropriate before sending it."

            Case EmailPurpose.SendDomainName

                strSubject = "Domain name for " & Info.ProductName
                strPopupMsg = ""
                strBody = Info.EnvironmentSummary

            Case EmailPurpose.RequestPP1Licence

                strSubject = "Licence request for PrintPage1"
                strPopupMsg = "As the web service was unavailable an email will be sent to Midero Software with the information they need to prepare your licence."
                strBody = Info.EnvironmentSummary

            Case EmailPurpose.NotifyEvaluation

                strSubject = "Evaluation of Print Just 1 starting"
                ' Two line breaks come before the summary, so it starts on the third line of the
                ' body.
                strBody = vbNewLine & vbNewLine & Info.EnvironmentSummary

        End Select

        'set the various properties of the new email.
        With olMail

            .To = strTo

            .Subject = strSubject

            ' Body is assigned only when text was prepared, so Feedback and RecommendToContact
            ' leave the new item's body as Outlook created it.
            If strBody <> "" Then
                .Body = strBody
            End If


            Try
                If strPopupMsg <> "" Then
                    MessageBox.Show(strPopupMsg, "Email ready", MessageBoxButtons.OK)
                End If

                ' Display(False) opens the mail non-modally and returns at once. Example:
                ' RequestLicence passes RequestPP1Licence and False, so the user sees the prompt,
                ' the mail is sent unseen, and a "has been sent" confirmation naming the subject
                ' follows. NotifyEvaluation has neither prompt nor confirmation, so it is sent
                ' silently.
                If DisplayBeforeSend Then
                    .Display(False)
                Else
                    .Send()
                    If Purpose <> EmailPurpose.NotifyEvaluation Then
                        MessageBox.Show(String.Format("Your {0} email has been sent.", strSubject), "Sent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            Catch ex As Exception
                ErrorHandler.Handle(ex, "Displaying and sending email", "")
            End Try

        End With

        If olMail IsNot Nothing Then Marshal.ReleaseComObject(olMail)

    End Sub

#End Region

    ''' <summary>
    ''' Ctrl+Q prints without the dialogue, routed by blnInspectorHasFocus in the same way as the
    ''' Quick buttons.
    ''' </summary>
    Private Sub AdxKeyboardShortcutQ_Action(ByVal sender As System.Object) Handles AdxKeyboardShortcutQ.Action
        Log.BlankLine()
        Log.NewMethod("AdxKeyboardShortcutQ_Action")
        LogPrintJobNumber()
        If blnInspectorHasFocus Then
            PrintMessageInInspector(False)
        Else
            PrintSelectedMessages(False)
        End If
        Log.EndMethod()
        Log.WriteToFile()
    End Sub

    ''' <summary>
    ''' Ctrl+1 and Ctrl+T run the same dialogue print; SetupKeyboardShortcuts enables at most one of
    ''' them, according to ShortCutKeyForPP1.
    ''' </summary>
    Private Sub AdxKeyboardShortcut1_Action(sender As Object) Handles AdxKeyboardShortcut1.Action
        Log.BlankLine()
        Log.NewMethod("AdxKeyboardShortcut1_Action")
        LogPrintJobNumber()
        If blnInspectorHasFocus Then
            PrintMessageInInspector(True)
        Else
            PrintSelectedMessages(True)
        End If
        Log.EndMethod()
        Log.WriteToFile()
    End Sub


    Private Sub AdxKeyboardShortcutT_Action(ByVal sender As System.Object) Handles AdxKeyboardShortcutT.Action
        Log.BlankLine()
        Log.NewMethod("AdxKeyboardShortcutT_Action")
        LogPrintJobNumber()

        If blnInspectorHasFocus Then
            PrintMessageInInspector(True)
        Else
            PrintSelectedMessages(True)
        End If
        Log.EndMethod()
        Log.WriteToFile()

    End Sub

    Private Sub AdxKeyboardShortcutPrint_Action(ByVal sender As System.Object) Handles AdxKeyboardShortcutPrint.Action

        Log.BlankLine()
        Log.NewMethod("AdxKeyboardShortcutPrint_Action")

        LogPrintJobNumber()

        ' An empty action defaults to the dialogue print; the change is made in memory and stored
        ' whenever the settings are next saved.
        If String.IsNullOrEmpty(My.Settings.ShortcutPAction) Then
            My.Settings.ShortcutPAction = strKeyboardShortcutPActionPP1
        End If

        ' In an inspector only the two add-in actions do anything; with Outlook's method chosen
        ' nothing is printed here, but SetupKeyboardShortcuts has then disabled this shortcut
        ' anyway. Nothing happens either when no inspector is active.
        If blnInspectorHasFocus Then

            If Not OutlookApp.ActiveInspector Is Nothing Then
                Select Case My.Settings.ShortcutPAction

                    Case Is = strKeyboardShortcutPActionPP1
                        PrintMessageInInspector(True)


                    Case Is = strKeyboardShortcutPActionPP1Quick

                        PrintMessageInInspector(False)

                End Select
            End If

        Else

            ' In the Explorer each of the three stored actions has a branch; a value matching none
            ' of the strings built in SetupKeyboardShortcuts prints nothing.
            Select Case My.Settings.ShortcutPAction

                Case Is = strKeyboardShortcutActionOutlook

                    StandardPrint()

                Case Is = strKeyboardShortcutPActionPP1Quick

                    PrintSelectedMessages(False)

                Case Is = strKeyboardShortcutPActionPP1

                    PrintSelectedMessages(True)


            End Select

        End If

        Log.EndMethod()
        Log.WriteToFile()

    End Sub

    Private Sub adxOutlookEvents_NewMail(ByVal sender As Object, ByVal e As System.EventArgs) _
                                         Handles adxOutlookEvents.NewMail
        ' Only an unlicensed session scans the Inbox on new mail; once oLicence.Licenced is True,
        ' or while there is no licence object, the handler does nothing.
        If Not oLicence Is Nothing AndAlso Not oLicence.Licenced Then
            Try
                GetLicenceFromEmail()
            Catch ex As Exception
                ErrorHandler.Handle(ex, "In NewMail", "")

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Looks through unread Inbox messages for any whose trimmed subject is exactly "Licence for "
    ''' followed by Info.ProductName and hands each match to ProcessEmailWithLicence. strMethod
    ''' names the step for error reports, and the Finally releases the COM objects in reverse order
    ''' of acquisition.
    ''' </summary>
    Private Sub GetLicenceFromEmail()

        Dim strMethod As String = String.Empty

        Dim oNS As Microsoft.Office.Interop.Outlook.NameSpace = Nothing
        Dim oMAPIFolder As Microsoft.Office.Interop.Outlook.MAPIFolder = Nothing
        Dim oItems As Microsoft.Office.Interop.Outlook.Items = Nothing
        Dim oUnreadItems As Microsoft.Office.Interop.Outlook.Items = Nothing
        Dim oThisUnreadItem As Outlook.MailItem = Nothing

        Try

            strMethod = "Getting Namespace"
            oNS = OutlookApp.GetNamespace("MAPI")

            strMethod = "Getting Inbox"
            oMAPIFolder = oNS.GetDefaultFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderInbox)

            strMethod = "Getting Inbox items"
            oItems = oMAPIFolder.Items

            strMethod = "Getting unread items"
            ' Restrict returns a separate filtered collection holding only the unread Inbox items;
            ' it is released on its own in the Finally.
            oUnreadItems = oItems.Restrict("[Unread]=True")

            If oUnreadItems.Count > 0 Then

                ' Outlook collections are 1-based, hence Item(i + 1) for i running from 0 to Count
                ' - 1.
                For i As Integer = 0 To oUnreadItems.Count - 1 Step 1
                    Try

                        ' Items that are not mail items fail the cast; the exception is swallowed
                        ' so the scan moves on to the next item.
                        oThisUnreadItem = CType(oUnreadItems.Item(i + 1), Outlook.MailItem)

                    Catch ex As Exception
                    End Try

                    If Not IsNothing(oThisUnreadItem) AndAlso Not IsNothing(oThisUnreadItem.Subject) Then

                        If oThisUnreadItem.Subject.Trim = "Licence for " & Info.ProductName Then
                            ProcessEmailWithLicence(oThisUnreadItem)
                        End If

                    End If

                Next i

            End If

        Catch ex As Exception

            ErrorHandler.Handle(ex, strMethod, "")

        Finally
            If oThisUnreadItem IsNot Nothing Then Marshal.ReleaseComObject(oThisUnreadItem)
            If oUnreadItems IsNot Nothing Then Marshal.ReleaseComObject(oUnreadItems)
            If oItems IsNot Nothing Then Marshal.ReleaseComObject(oItems)
            If oMAPIFolder IsNot Nothing Then Marshal.ReleaseComObject(oMAPIFolder)
            If oNS IsNot Nothing Then Marshal.ReleaseComObject(oNS)

        End Try

    End Sub

    ''' <summary>
    ''' Each attachment whose file name contains Info.ProductCode, ignoring case, is saved in the
    ''' user's Documents folder as the product code plus ".LIC"; the user is told the path, the
    ''' message is deleted, and the licence object is marked licensed so the licence buttons hide.
    ''' Example: with a product code of "ABC", an attachment named "abc_user.txt" matches and is
    ''' saved as ABC.LIC.
    ''' </summary>
    Private Sub ProcessEmailWithLicence(ByVal unreadItem As Outlook.MailItem)

        Dim oSourceAttachment As Outlook.Attachment = Nothing


        If unreadItem.Attachments.Count > 0 Then

            For i As Integer = 0 To unreadItem.Attachments.Count - 1

                oSourceAttachment = unreadItem.Attachments(i + 1)

                If oSourceAttachment.FileName.ToUpper.Contains(Info.ProductCode.ToUpper) Then

                    Dim strLicenceFilePath As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & Info.ProductCode & ".LIC"

                    oSourceAttachment.SaveAsFile(strLicenceFilePath)

                    ' The {1}{1} placeholders insert two carriage returns, putting the saved path
                    ' on its own line after a blank one.
                    MessageBox.Show(String.Format("Your licence for {0} has been received and saved as {1}{1}{2}", Info.ProductName, vbCr, strLicenceFilePath), "Licence received", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    unreadItem.Delete()

                    oLicence.Licenced = True

                    SetVisibilityOfLicencebuttons()

                End If

            Next i

        Else
            MessageBox.Show(String.Format("The email which should have your {0} licence does not appear to have any attachments", Info.ProductName), "No attachments", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End If

        If oSourceAttachment IsNot Nothing Then Marshal.ReleaseComObject(oSourceAttachment)


    End Sub


    Private Sub olInboxItems_ItemAdd(ByVal Item As Object) Handles olInboxItems.ItemAdd
        ' With PrintOnArrival on, each added item triggers a print without the dialogue.
        If My.Settings.PrintOnArrival Then
            LogPrintJobNumber()
            Dim oMail As Outlook.MailItem = CType(Item, Outlook.MailItem)
            PrintSingleMessage(False)
            If oMail IsNot Nothing Then Marshal.ReleaseComObject(oMail)
        End If

    End Sub



#Region "Trap under normal usage"


    ''' <summary>
    ''' Searches the active Explorer's command bars for controls with Id 4 and binds each by its
    ''' parent's name: "File" to AdxBuiltInControlExplorerFilePrint and "Standard" to
    ''' AdxBuiltInControlExplorerStandardToolbarPrint; matches under other parents are ignored. It
    ''' runs only when there is an active Explorer, and the found collection is released in the
    ''' Finally.
    ''' </summary>
    Private Sub LinkAdxBuiltInControlExplorerFilePrint()

        Dim collControls As Office.CommandBarControls = Nothing

        If Not OutlookApp.ActiveExplorer Is Nothing Then

            If Me.SupportedApps = ADXOfficeHostApp.ohaOutlook Then

                Try

                    collControls = OutlookApp.ActiveExplorer.CommandBars.FindControls(, 4)

                    If Not collControls Is Nothing Then

                        For Each oControl As Office.CommandBarControl In collControls

                            If Not oControl.Parent Is Nothing AndAlso Not String.IsNullOrEmpty(oControl.Parent.Name) Then

                                Select Case oControl.Parent.Name

                                    Case Is = "File"

                                        Log.Record("Linking File menu to AdxBuiltInControlExplorerFilePrint")

                                        AdxBuiltInControlExplorerFilePrint.ControlObj = oControl

                                    Case Is = "Standard"

                                        Log.Record("Linking Standard menu to AdxBuiltInControlExplorerStandardToolbarPrint")

                                        AdxBuiltInControlExplorerStandardToolbarPrint.ControlObj = oControl

                                End Select
                            End If

                        Next

                    End If

                Catch ex As Exception
                    ErrorHandler.Handle(ex, "", "")
                Finally
                    If collControls IsNot Nothing Then Marshal.ReleaseComObject(collControls)

                End Try
            End If

        End If

    End Sub


    ''' <summary>
    ''' Decides blnUsePP1ForBuiltInControls and applies it; nothing happens while oLicence is
    ''' Nothing. In a mail folder, interception follows InterceptBuiltInPrintCommands, but only when
    ''' printing is allowed; in any other folder type it is off. Called on folder switches and after
    ''' the options form.
    ''' </summary>
    Friend Sub SetWhetherBuiltinControlsUsePP1()

        If Not oLicence Is Nothing Then

            Try

                Dim oCurrentItemType As Outlook.OlItemType
                oCurrentItemType = OLUtils.GetCurrentFolderItemType()

                If oCurrentItemType = Outlook.OlItemType.olMailItem Then

                    If Not oLicence.PrintingAllowed Then
                        blnUsePP1ForBuiltInControls = False

                    Else
                        blnUsePP1ForBuiltInControls = My.Settings.InterceptBuiltInPrintCommands

                    End If

                    ' Reading the active Explorer's current view is a probe: any exception is
                    ' taken as the Outlook Today page, which turns interception off and sets
                    ' blnInOutlookToday.
                    Try
                        blnInOutlookToday = False
                        If OutlookApp.ActiveExplorer.CurrentView.ToString = "" Then
                        End If
                    Catch ex As System.Exception

                        blnUsePP1ForBuiltInControls = False
                        blnInOutlookToday = True
                    End Try

                    SetWhetherPP1InterceptsOutlookPrintCommands(blnUsePP1ForBuiltInControls)

                Else

                    blnUsePP1ForBuiltInControls = False
                    SetWhetherPP1InterceptsOutlookPrintCommands(False)

                End If

            Catch ex As Exception
                ErrorHandler.Handle(ex, "SetWhetherBuiltinControlsUsePP1", "")

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Gives all five built-in print wrappers the same DisableStandardAction value; True holds back
    ''' Outlook's own action and leaves the work to the Execute...PrintCommand handlers.
    ''' ExecuteBuiltInPrintCommands reads only the context-menu wrapper's value as the state of all
    ''' five, so they must always change together, through this method.
    ''' </summary>
    Friend Sub SetWhetherPP1InterceptsOutlookPrintCommands(ByVal flag As Boolean)

        Try
            AdxBuiltInControlContextPrint.DisableStandardAction = flag
            AdxBuiltInControlExplorerFilePrint.DisableStandardAction = flag
            AdxBuiltInControlExplorerStandardToolbarPrint.DisableStandardAction = flag
            AdxBuiltInControlInspectorPrint.DisableStandardAction = flag
            AdxBuiltInControlInspectorStandardToolBarPrint.DisableStandardAction = flag

        Catch ex As Exception
            ErrorHandler.Handle(ex, "SetBuiltInControlsToDefaultAction", "")
        End Try


    End Sub

    Private Sub ExecuteBuiltInExplorerFilePrintCommand(ByVal sender As Object, ByVal e As AddinExpress.MSO.ADXCancelEventArgs) Handles AdxBuiltInControlExplorerFilePrint.ActionEx

        Log.NewMethod("*** Printing from File menu Print command ***")

        LogPrintJobNumber()
        ExecuteBuiltInPrintCommands(sender, e)

        Log.EndMethod()

    End Sub

    Private Sub ExecuteBuiltInContextPrintCommand(ByVal sender As Object, ByVal e As AddinExpress.MSO.ADXCancelEventArgs) Handles AdxBuiltInControlContextPrint.ActionEx

        Log.NewMethod("*** Printing from Context menu Print command ***")

        LogPrintJobNumber()
        ExecuteBuiltInPrintCommands(sender, e)

        Log.EndMethod()

    End Sub

    Private Sub ExecuteBuiltInStandardToolbarPrintCommand(ByVal sender As Object, ByVal e As AddinExpress.MSO.ADXCancelEventArgs) _
                                                            Handles AdxBuiltInControlExplorerStandardToolbarPrint.ActionEx
        ' While StandardPrint is between its re-entrancy guard and its Finally, events from this
        ' toolbar control are ignored, so a print started by StandardPrint is not routed back into
        ' the add-in.
        If blnStandardPrintAlreadyCalled Then
            Exit Sub
        End If

        Log.NewMethod("*** Printing from Standard tool-bar or File Menu Print command ***")
        If blnInspectorHasFocus Then
            Log.Record("In Inspector")
        End If

        LogPrintJobNumber()
        ExecuteBuiltInPrintCommands(sender, e)

        Log.EndMethod()

    End Sub

    Private Sub ExecuteBuiltInInspectorPrintCommand(ByVal sender As Object, ByVal e As AddinExpress.MSO.ADXCancelEventArgs) Handles AdxBuiltInControlInspectorPrint.ActionEx

        Log.NewMethod("*** Printing from Inspector Print command ***")
        LogPrintJobNumber()

        ExecuteBuiltInPrintCommands(sender, e)

        Log.EndMethod()

    End Sub

    Private Sub ExecuteBuiltInInspectorStandardToolbarPrintCommand(ByVal sender As Object, ByVal e As AddinExpress.MSO.ADXCancelEventArgs) _
                                                        Handles AdxBuiltInControlInspectorStandardToolBarPrint.ActionEx

        Log.NewMethod("*** Printing from Inspector Standard tool-bar ***")
        LogPrintJobNumber()

        ExecuteBuiltInPrintCommands(sender, e)

        Log.EndMethod()

    End Sub

    ''' <summary>
    ''' Common path for the built-in print controls. Before the first Explorer activation nothing is
    ''' done. With interception on, the Explorer selection is printed with the dialogue and
    ''' blnInterceptedPrintCommand is True for exactly that call; otherwise e.Cancel ends up False
    ''' and Outlook carries out its own print.
    ''' </summary>
    Private Sub ExecuteBuiltInPrintCommands(ByVal sender As Object, ByVal e As AddinExpress.MSO.ADXCancelEventArgs)

        Log.NewMethod("ExecuteBuiltInPrintCommands")

        If Not blnExplorerfirstActivationCompleted Then
            Log.Record("First Explorer Activation has not been completed.")
        ElseIf AdxBuiltInControlContextPrint.DisableStandardAction Then
            'handle the print command but don't let Outlook's defaut print action take place.
            blnInterceptedPrintCommand = True
            PrintSelectedMessages(True)
            blnInterceptedPrintCommand = False
        Else

            If Info.OutlookMajorVersion = 12 Then

                If blnInspectorHasFocus Then
                    Log.Record("OL2007 Inspector has focus")
                    e.Cancel = True
                Else
                    Log.Record("OL2007 Inspector does not have focus")
                    e.Cancel = False
                End If

            Else

                e.Cancel = False

            End If

            e.Cancel = False

        End If

        Log.EndMethod()

    End Sub


    Private Sub GetStatsWhenUsingOutlookBuiltInPrintCommands()

        olMail = OLUtils.GetCurrentMailItem()

        If olMail IsNot Nothing AndAlso (My.Settings.CalculateSavings Or My.Settings.PrintPagesOptionAvailable) Then
            CalculateSavings(olMail, False, True)

        End If
        ZeroVariablesForTrackingSavings()

    End Sub


    ''' <summary>
    ''' The File-menu print button always prints the item in the active inspector with the dialogue,
    ''' flushing earlier log entries first.
    ''' </summary>
    Private Sub AdxRibbonFilePrintPP1_OnClick(ByVal sender As Object, ByVal control As AddinExpress.MSO.IRibbonControl, _
            ByVal pressed As Boolean) Handles AdxRibbonFilePrintPP1.OnClick

        Log.WriteToFile()
        Log.BlankLine()
        Log.NewMethod("*** adxRibbonFilePrintPP1_OnClick ***")
        LogPrintJobNumber()

        PrintMessageInInspector(True)

        Log.EndMethod()

    End Sub

    Private Sub btnContextPrint2007_Click(ByVal Ctrl As Office.CommandBarButton, _
                                ByRef CancelDefault As Boolean) Handles btnContextPrint2007.Click
        Log.BlankLine()

        Log.NewMethod("*** Printing from OL2007 context menu ***")

        ' With interception on, CancelDefault stops Outlook's own context-menu print and the
        ' selection is printed with the dialogue; otherwise Outlook handles it and only a log line
        ' is written.
        If My.Settings.InterceptBuiltInPrintCommands Then
            LogPrintJobNumber()
            CancelDefault = True
            PrintSelectedMessages(True)
        Else
            Log.Record("Handled by Outlook built-in commands")

        End If
        Log.EndMethod()

    End Sub

    Private Sub AdxRibbonCommandFilePrintMenu_OnAction(sender As Object, control As AddinExpress.MSO.IRibbonControl, pressed As Boolean, ByVal e As ADXCancelEventArgs) _
            Handles AdxRibbonCommandFilePrintMenu.OnAction, AdxRibbonCommandPrint.OnAction, AdxRibbonCommandPrintAttachment.OnAction
        Log.BlankLine()
        Log.NewMethod("*** PrintFromAdxRibbonCommandFilePrintMenu ****")

        ' FilePrint, the Print command and PrintAttach all come here with the dialogue; e.Cancel
        ' True means the add-in handled the command and Outlook's built-in action is skipped.
        e.Cancel = PrintFromAdxRibbonCommands(True)

        Log.EndMethod()

    End Sub

    Private Sub AdxRibbonCommandFilePrintQuick_OnAction(sender As Object, control As AddinExpress.MSO.IRibbonControl, pressed As Boolean, ByVal e As ADXCancelEventArgs) Handles AdxRibbonCommandQuickPrint.OnAction
        Log.BlankLine()
        Log.NewMethod("*** PrintFromAdxRibbonCommandFilePrintQuick ****")

        ' FilePrintQuick takes the same route without the dialogue.
        e.Cancel = PrintFromAdxRibbonCommands(False)

        Log.EndMethod()
    End Sub

    Private Function PrintFromAdxRibbonCommands(ByVal ShowDialog As Boolean) As Boolean

        ' The result is whether to cancel Outlook's command, starting from True. A folder whose
        ' default item type is not mail gives False; with interception on the add-in prints
        ' (inspector item or selection) and returns True; with it off, major versions above 13
        ' print through StandardPrint and return True, while 13 or lower return False. Example:
        ' version 15, interception off: StandardPrint runs, result True.
        PrintFromAdxRibbonCommands = True

        Log.WriteToFile()
        Log.NewMethod("*** PrintFromAdxRibbonCommands ****")


        If Info.OutlookApplication.ActiveExplorer.CurrentFolder.DefaultItemType <> Microsoft.Office.Interop.Outlook.OlItemType.olMailItem Then
            Log.Record("Not mail item folder")
            PrintFromAdxRibbonCommands = False
        Else

            LogPrintJobNumber()

            Windows.Forms.Application.DoEvents() 'allow change of appearance of button

            If My.Settings.InterceptBuiltInPrintCommands Then
                Log.Record("Intercepting built-in commands")

                If blnInspectorHasFocus Then
                    PrintMessageInInspector(ShowDialog)

                Else
                    PrintSelectedMessages(ShowDialog)
                End If

            Else

                If Info.OutlookMajorVersion > 13 Then
                    StandardPrint()
                Else
                    PrintFromAdxRibbonCommands = False
                End If

            End If

        End If

        Log.EndMethod()

        Windows.Forms.Application.DoEvents()

    End Function


    Friend Sub PrintMessageInInspector(ByVal ShowDialogue As Boolean)
        Log.NewMethod("PrintMessageInInspector")

        ' The shared olMail is set to the active inspector's current item before
        ' PrintSingleMessage runs; that method takes only the dialogue flag. When printing is not
        ' allowed the evaluation message appears instead, and both COM references are released at
        ' the end.
        Dim objInspector As Outlook.Inspector = Info.OutlookApplication.ActiveInspector

        olMail = objInspector.CurrentItem


        If oLicence.PrintingAllowed Then

            PrintSingleMessage(ShowDialogue)

        Else

            oLicence.NoMoreEvaluationMessage()

        End If


        If olMail IsNot Nothing Then Marshal.ReleaseComObject(olMail)
        If objInspector IsNot Nothing Then Marshal.ReleaseComObject(objInspector)


        Log.EndMethod()
    End Sub

    ''' <summary>
    ''' Print each trimmed message selected in the Explorer in turn.  Where the selection
    ''' is not a mail item then Outlook's standard print method is called and everything
    ''' returns to normal.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub PrintSelectedMessages(ByVal Showdialogue As Boolean)
        ' The wait cursor and blnMultiplePrintInProgress span the whole method and are reset at
        ' the end; blnUserCancelledPrintDialog is cleared so that only a cancel during this run
        ' stops the loop.
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        Log.NewMethod("PrintSelectedMessages")

        Dim strCode As String = ""
        blnMultiplePrintInProgress = True
        blnUserCancelledPrintDialog = False

        ' When printing is not allowed, the evaluation message is shown and Outlook's standard
        ' print is used instead.
        If oLicence.PrintingAllowed Then
            Dim objExp As Outlook.Explorer = Nothing
            Dim objSelection As Outlook.Selection = Nothing

            objExp = Info.OutlookApplication.ActiveExplorer()
            Try

                objSelection = objExp.Selection
                ' Exit Try jumps to the outer Finally, so an empty selection only shows a message
                ' and releases the Explorer.
                If objSelection.Count = 0 Then
                    MsgBox("There is no mail item selected.")
                    Exit Try
                End If

                Try
                    Try
                        ' The selection is 1-based. Each item is handled in its own Try, so a
                        ' failing item is reported with strCode, the step it had reached, and the
                        ' remaining items still print.
                        For i As Integer = 1 To objSelection.Count
                            ' Checked before each item, so a cancel in the print dialogue for the
                            ' first message stops the rest.
                            If blnUserCancelledPrintDialog Then
                                Exit For
                            End If

                            Try

                                strCode = String.Format("Getting olSection.Item({0}) from {1}", i, objSelection.Count)
                                Dim olSelectedItem As Object = objSelection.Item(i)

                                If olSelectedItem Is Nothing Then

                                    strCode = "ShowMessageCouldNotCreateObject"
                                    ShowMessageCouldNotCreateObject()

                                ElseIf TypeOf olSelectedItem Is Outlook.MailItem Then
                                    olMail = Nothing

                                    strCode = "Casting olSeletedItem as mail item"
                                    olMail = CType(objSelection.Item(i), Outlook.MailItem)

                                    If olMail Is Nothing Then

                                        strCode = "ShowMessageCouldNotCreateMailObject"

                                        ShowMessageCouldNotCreateMailObject()

                                    Else
                                        strCode = "PrintingSingleMessage"

                                        PrintSingleMessage(Showdialogue)

                                        ' The dialogue is offered only once: after the first
                                        ' printed mail Showdialogue is False. Example: three
                                        ' selected mails with Showdialogue True give one dialogue,
                                        ' then two prints without it.
                                        Showdialogue = False

                                    End If
                                Else
                                    strCode = "StandardPrint"
                                    ' blnNotAnOlMailItem is True only for this StandardPrint call,
                                    ' which switches interception off during the print and
                                    ' restores it afterwards.
                                    blnNotAnOlMailItem = True
                                    MessageBox.Show("The selected item is not a standard email message.  It will be printed using Outlook's standard printing method rather than " & Info.ProductName, Info.ProductName & ": Not an email message", MessageBoxButtons.OK)
                                    StandardPrint(olSelectedItem)
                                    blnNotAnOlMailItem = False

                                End If

                            Catch ex As Exception
                                ErrorHandler.Handle(ex, "Inner loop", strCode)
                            End Try
                        Next
                    Catch ex As Exception
                        ErrorHandler.Handle(ex, "Outer loop", "")
                    End Try

                Finally
                    If objSelection IsNot Nothing Then Marshal.ReleaseComObject(objSelection)
                    If olMail IsNot Nothing Then Marshal.ReleaseComObject(olMail)

                End Try

            Catch ex As Exception
                ' Any failure outside the per-item handling, such as having no active Explorer,
                ' falls back to Outlook's standard print of the current item.
                StandardPrint()
            Finally
                If objExp IsNot Nothing Then Marshal.ReleaseComObject(objExp)

            End Try

        Else
            oLicence.NoMoreEvaluationMessage()
            StandardPrint()

        End If

        ' The cursor, the multiple-print flag and the temp folder are reset after every run,
        ' whether printing was allowed or not.
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        blnMultiplePrintInProgress = False

        'added 7/11/12. Replaced oTEmpDocumnent.Close for an unknown reason
        SelectedCorrespondence.ClearTempFolder()

        Log.EndMethod()

    End Sub

    Private Sub ShowMessageCouldNotCreateObject()
        MessageBox.Show(String.Format("{0} could not create an object from the currently selected item." & _
                "Please check that it is an ordinary email. " & vbNewLine & vbNewLine & _
                "If it seems to be an ordinary email and the problem persists" & _
                " then please forward the email to {1} for investigation", Info.ProductName, Info.SupportEmailAddress), Info.ProductName & " problem", MessageBoxButtons.OK, MessageBoxIcon.Warning)

    End Sub

    Private Sub ShowMessageCouldNotCreateMailObject()
        MessageBox.Show(String.Format("{0} could not create a mail object from the currently selected item." & _
                    "Please check that it is an ordinary email. " & vbNewLine & vbNewLine & _
                    "If it seems to be an ordinary email and the problem persists" & _
                    " then please forward the email to {1} for investigation", Info.ProductName, Info.SupportEmailAddress), Info.ProductName & " problem", MessageBoxButtons.OK, MessageBoxIcon.Warning)

    End Sub


    ''' <summary>
    ''' Returns the first control with Id 4 whose parent is named "File", cast to a command-bar
    ''' button, or Nothing when the Outlook application, the Explorer, its command bars or the
    ''' controls are missing, when no control matches, or on error. The Finally releases the
    ''' collection, command bars and Explorer even after a Return.
    ''' </summary>
    Friend Function GetFilePrintCommand() As Office.CommandBarButton
        Dim objControls As Office.CommandBarControls = Nothing
        Dim objExplorer As Outlook.Explorer = Nothing
        Dim objCommandBars As Office.CommandBars = Nothing
        Dim strCode As String = String.Empty
        Try

            If Info.OutlookApplication Is Nothing Then
                Return Nothing
            End If

            strCode = "Getting explorer"
            objExplorer = Info.OutlookApplication.ActiveExplorer
            If objExplorer Is Nothing Then
                Return Nothing
            End If

            strCode = "Getting command bars"
            objCommandBars = objExplorer.CommandBars
            If objCommandBars Is Nothing Then
                Return Nothing
            End If

            strCode = "Getting controls"

            objControls = objCommandBars.FindControls(, 4)

            If objControls Is Nothing Then
                Return Nothing
            End If

            strCode = "For each control"
            For Each objControl As Office.CommandBarControl In objControls

                strCode = "Getting parent name"

                ' A control without a parent throws here; the Catch reports "Getting parent name"
                ' and the function returns Nothing.
                Select Case objControl.Parent.Name

                    Case Is = "File"

                        Return CType(objControl, Office.CommandBarButton)

                End Select

            Next

            'If an object hasn't been returned yet then
            Return Nothing

        Catch ex As Exception
            ErrorHandler.Handle(ex, strCode, "")
            Return Nothing

        Finally
            If objControls IsNot Nothing Then Marshal.ReleaseComObject(objControls)
            If objCommandBars IsNot Nothing Then Marshal.ReleaseComObject(objCommandBars)
            If objExplorer IsNot Nothing Then Marshal.ReleaseComObject(objExplorer)

        End Try

    End Function


    ''' <summary>
    ''' Prints through Outlook's own PrintOut. blnStandardPrintAlreadyCalled is a re-entrancy guard:
    ''' a nested call logs and returns, and the Finally clears the flag even when printing fails.
    ''' </summary>
    Friend Sub StandardPrint(Optional ByVal olItem As Object = Nothing)

        Dim blnPrintCompleted As Boolean

        Log.NewMethod("StandardPrint")

        If blnStandardPrintAlreadyCalled Then
            Log.Record("StandardPrint already called")
            Log.EndMethod()
            Exit Sub
        End If

        blnStandardPrintAlreadyCalled = True

        If Not blnPrintCompleted Then

            Log.Record("blnPrintCompleted = False")
            Try

                ' Use Outlook's standard 
                ' print method.

                If blnNotAnOlMailItem Then
                    ' For a non-mail item, interception is switched off for the print and restored
                    ' afterwards to blnUsePP1ForBuiltInControls.
                    Log.Record("blnNotAnOlMailItem")
                    SetWhetherPP1InterceptsOutlookPrintCommands(False)
                End If

                ' Only major versions above 12 print here; on 12 or lower no PrintOut is called.
                ' With no item passed in, the current mail item is used.
                If Info.OutlookMajorVersion > 12 Then

                    ' A selected item that is not a mail (a report...) is passed in: olMail, a
                    ' MailItem, cannot hold it.
                    If olItem Is Nothing Then
                        olMail = OLUtils.GetCurrentMailItem()
                        olItem = olMail
                    End If
                    Log.Record("StandardPrint: " & olItem.Subject)
                    ' olItem is an Object, so Subject and PrintOut are late-bound and work on any
                    ' Outlook item type that has those members.
                    olItem.PrintOut()

                End If

                '--------------------------------------------------------

                ' Reading statistics from what's left of the 
                ' message after Outlook discards it depending on the
                ' options Outlook was set to when it is printing.
                ' But if we're using an Outlook Explorer, then the full text
                ' is restored automatically when the view is refreshed.
                ' So don't read any statistics.
                '--------------------------------------------------------
                If My.Settings.CalculateSavings Then
                    ZeroVariablesForTrackingSavings()

                End If

                If blnNotAnOlMailItem Then
                    SetWhetherPP1InterceptsOutlookPrintCommands(blnUsePP1ForBuiltInControls)
                End If

                blnPrintCompleted = True
                Log.Record("blnPrintCompleted now set to True")

            Catch ex As Exception
                ErrorHandler.Handle(ex, "Executing oPrintButton.Execute", "")
            Finally
                blnStandardPrintAlreadyCalled = False

            End Try

        Else
            Log.Record("blnPrintCompleted = True")
        End If
        Log.EndMethod()
        Log.WriteToFile()

    End Sub
    Private Sub StandardPrintSelectionInExplorer()

        Log.NewMethod("StandardPrintSelectionInExplorer")

        Dim objSelection As Outlook.Selection = Nothing
        Dim strMsg As String = String.Empty

        Try

            objSelection = Info.OutlookApplication.ActiveExplorer.Selection
            For i As Integer = 1 To objSelection.Count

                strMsg = String.Format("Getting olSection.Item({0}) from {1}", i, objSelection.Count)

                If TypeOf objSelection.Item(i) Is Outlook.MailItem Then
                    olMail = Nothing

                    strMsg = "Casting olSeletedItem as mail item"
                    olMail = CType(objSelection.Item(i), Outlook.MailItem)

                    If olMail Is Nothing Then
                        ShowMessageCouldNotCreateMailObject()

                    Else
                        strMsg = "PrintingSingleMessage"
                        Log.Record("StandardPrint selection in Explorer")

                        Log.Record("Printing olMail on " & Printer.CurrentWindowsDefaultPrinterName)
                        olMail.PrintOut()

                        Log.Record("Printing oMail completed")

                    End If

                End If

            Next

        Catch ex As Exception
            ErrorHandler.Handle(ex, strMsg, "")
        End Try

        Log.EndMethod()

    End Sub


    Private Sub adxOutlookEvents_ItemSend(ByVal sender As System.Object, ByVal e As AddinExpress.MSO.ADXOlItemSendEventArgs) Handles adxOutlookEvents.ItemSend

    End Sub

#End Region

    Private Sub adxOutlookEvents_ExplorerClose(ByVal sender As System.Object, ByVal explorer As Object) Handles adxOutlookEvents.ExplorerClose

        ' Closing an Explorer switches interception off on all five built-in wrappers and flushes
        ' the log.
        SetWhetherPP1InterceptsOutlookPrintCommands(False)

        Log.WriteToFile()

    End Sub

    Private Sub adxOutlookEvents_Quit(ByVal sender As Object, ByVal e As System.EventArgs) Handles adxOutlookEvents.Quit

        ' On Quit, the two Word document references and the Word application are released, and
        ' Word is told to quit first; an error from Word is ignored. Settings are saved last.
        If Not wrdDocCompleteEmail Is Nothing Then
            Marshal.ReleaseComObject(wrdDocCompleteEmail)
        End If

        If Not wrdDocTrimmedEmail Is Nothing Then
            Marshal.ReleaseComObject(wrdDocTrimmedEmail)
        End If

        If Not wdApp Is Nothing Then
            Try
                wdApp.Quit()
                Marshal.ReleaseComObject(wdApp)

            Catch ex As Exception
                'can end up here while in Visual Basic but if a previous error has been recorded no need to record this one
            End Try

        End If

        Try
            If Not String.IsNullOrEmpty(strWordFilePath) Then

                If System.IO.File.Exists(strWordFilePath) Then
                End If
            End If
        Catch ex As Exception
            ErrorHandler.Handle(ex, "", "")

        End Try

        My.Settings.Save()

    End Sub

    Private Sub AddinModule_AddinBeginShutdown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.AddinBeginShutdown
        ' The folder event sinks are disconnected and disposed; each is checked for Nothing
        ' because it exists only after the first Explorer activation.
        If Not sentItemsEvents Is Nothing Then
            sentItemsEvents.RemoveConnection()
            sentItemsEvents.Dispose()
        End If
        If Not inboxItemsEvents Is Nothing Then
            inboxItemsEvents.RemoveConnection()
            inboxItemsEvents.Dispose()
        End If
    End Sub

    Private Sub AdxCommandBarButtonContextMenu_Click(sender As Object) Handles AdxCommandBarButtonContextMenu.Click
    End Sub

    Private Sub AdxRibbonButtonTest_OnClick(sender As Object, control As AddinExpress.MSO.IRibbonControl, pressed As Boolean)

        Try

            Throw New Exception("Test exception from start of AddinStartupComplete")

        Catch ex As Exception
            ErrorHandler.Handle(ex, "", "")

        End Try


    End Sub
End Class
