Option Strict On
Option Explicit On


Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "16.7.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                
#If _MyType = "WindowsForms" Then
               If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property IsNewVersion() As Boolean
            Get
                Return CType(Me("IsNewVersion"),Boolean)
            End Get
            Set
                Me("IsNewVersion") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://www.pp1service.example/WebServices/PP1WebService.asmx")>  _
        Public ReadOnly Property PrintJust1_PP1WebService_PP1Service() As String
            Get
                Return CType(Me("PrintJust1_PP1WebService_PP1Service"),String)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property FirstRun() As Boolean
            Get
                Return CType(Me("FirstRun"),Boolean)
            End Get
            Set
                Me("FirstRun") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property UserChoseToEvaluate() As Boolean
            Get
                Return CType(Me("UserChoseToEvaluate"),Boolean)
            End Get
            Set
                Me("UserChoseToEvaluate") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property CompanyOptionBlockPrintOnArrival() As Boolean
            Get
                Return CType(Me("CompanyOptionBlockPrintOnArrival"),Boolean)
            End Get
            Set
                Me("CompanyOptionBlockPrintOnArrival") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property CompanyOptionBlockExplanationOnPrintOuts() As Boolean
            Get
                Return CType(Me("CompanyOptionBlockExplanationOnPrintOuts"),Boolean)
            End Get
            Set
                Me("CompanyOptionBlockExplanationOnPrintOuts") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property CompanyOptionEnforceInterceptOutlookPrintCommands() As Boolean
            Get
                Return CType(Me("CompanyOptionEnforceInterceptOutlookPrintCommands"),Boolean)
            End Get
            Set
                Me("CompanyOptionEnforceInterceptOutlookPrintCommands") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property CompanyOptionEnforceDoubleSidePrinting() As Boolean
            Get
                Return CType(Me("CompanyOptionEnforceDoubleSidePrinting"),Boolean)
            End Get
            Set
                Me("CompanyOptionEnforceDoubleSidePrinting") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property CustomerCompanyName() As String
            Get
                Return CType(Me("CustomerCompanyName"),String)
            End Get
            Set
                Me("CustomerCompanyName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property PrintOnArrival() As Boolean
            Get
                Return CType(Me("PrintOnArrival"),Boolean)
            End Get
            Set
                Me("PrintOnArrival") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property DoubleSidedPrinting() As Boolean
            Get
                Return CType(Me("DoubleSidedPrinting"),Boolean)
            End Get
            Set
                Me("DoubleSidedPrinting") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property PrintPP1FooterOnTruncatedEmails() As Boolean
            Get
                Return CType(Me("PrintPP1FooterOnTruncatedEmails"),Boolean)
            End Get
            Set
                Me("PrintPP1FooterOnTruncatedEmails") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property InterceptBuiltInPrintCommands() As Boolean
            Get
                Return CType(Me("InterceptBuiltInPrintCommands"),Boolean)
            End Get
            Set
                Me("InterceptBuiltInPrintCommands") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property EvalsUsed() As Integer
            Get
                Return CType(Me("EvalsUsed"),Integer)
            End Get
            Set
                Me("EvalsUsed") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ShortCutKeyForPP1() As String
            Get
                Return CType(Me("ShortCutKeyForPP1"),String)
            End Get
            Set
                Me("ShortCutKeyForPP1") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ShortCutKeyForPP1Q() As String
            Get
                Return CType(Me("ShortCutKeyForPP1Q"),String)
            End Get
            Set
                Me("ShortCutKeyForPP1Q") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Nag5HasBeenShown() As Boolean
            Get
                Return CType(Me("Nag5HasBeenShown"),Boolean)
            End Get
            Set
                Me("Nag5HasBeenShown") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Nag10HasBeenShown() As Boolean
            Get
                Return CType(Me("Nag10HasBeenShown"),Boolean)
            End Get
            Set
                Me("Nag10HasBeenShown") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Nag15HasBeenShown() As Boolean
            Get
                Return CType(Me("Nag15HasBeenShown"),Boolean)
            End Get
            Set
                Me("Nag15HasBeenShown") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SelectedPrinterName() As String
            Get
                Return CType(Me("SelectedPrinterName"),String)
            End Get
            Set
                Me("SelectedPrinterName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ShortcutPAction() As String
            Get
                Return CType(Me("ShortcutPAction"),String)
            End Get
            Set
                Me("ShortcutPAction") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property SearchForAlternativeFileLocations() As Boolean
            Get
                Return CType(Me("SearchForAlternativeFileLocations"),Boolean)
            End Get
            Set
                Me("SearchForAlternativeFileLocations") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property PrintOnSend() As Boolean
            Get
                Return CType(Me("PrintOnSend"),Boolean)
            End Get
            Set
                Me("PrintOnSend") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property IncludeHeadersOnPrintOnSend() As Boolean
            Get
                Return CType(Me("IncludeHeadersOnPrintOnSend"),Boolean)
            End Get
            Set
                Me("IncludeHeadersOnPrintOnSend") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property PrintAttachments() As Boolean
            Get
                Return CType(Me("PrintAttachments"),Boolean)
            End Get
            Set
                Me("PrintAttachments") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property LastNewVersionNumberReportedFromWeb() As String
            Get
                Return CType(Me("LastNewVersionNumberReportedFromWeb"),String)
            End Get
            Set
                Me("LastNewVersionNumberReportedFromWeb") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property CompanyOptionBlockUseOfWord() As Boolean
            Get
                Return CType(Me("CompanyOptionBlockUseOfWord"),Boolean)
            End Get
            Set
                Me("CompanyOptionBlockUseOfWord") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property CompanyOptionBlockPrintAttachments() As Boolean
            Get
                Return CType(Me("CompanyOptionBlockPrintAttachments"),Boolean)
            End Get
            Set
                Me("CompanyOptionBlockPrintAttachments") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property CompanyOptionBlockRememberPrintAttachments() As Boolean
            Get
                Return CType(Me("CompanyOptionBlockRememberPrintAttachments"),Boolean)
            End Get
            Set
                Me("CompanyOptionBlockRememberPrintAttachments") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property PrintPagesOnByDefault() As Boolean
            Get
                Return CType(Me("PrintPagesOnByDefault"),Boolean)
            End Get
            Set
                Me("PrintPagesOnByDefault") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property CompanyOptionEnforcePrintPagesOnByDefault() As Boolean
            Get
                Return CType(Me("CompanyOptionEnforcePrintPagesOnByDefault"),Boolean)
            End Get
            Set
                Me("CompanyOptionEnforcePrintPagesOnByDefault") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property CustomizedFooter() As String
            Get
                Return CType(Me("CustomizedFooter"),String)
            End Get
            Set
                Me("CustomizedFooter") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property CompanyOptionEnforceCustomizedFooter() As Boolean
            Get
                Return CType(Me("CompanyOptionEnforceCustomizedFooter"),Boolean)
            End Get
            Set
                Me("CompanyOptionEnforceCustomizedFooter") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property PromptBeforePrintOnSend() As Boolean
            Get
                Return CType(Me("PromptBeforePrintOnSend"),Boolean)
            End Get
            Set
                Me("PromptBeforePrintOnSend") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property CompanyOptionEnforcePromptBeforePrintOnSend() As Boolean
            Get
                Return CType(Me("CompanyOptionEnforcePromptBeforePrintOnSend"),Boolean)
            End Get
            Set
                Me("CompanyOptionEnforcePromptBeforePrintOnSend") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property PrintPagesOptionAvailable() As Boolean
            Get
                Return CType(Me("PrintPagesOptionAvailable"),Boolean)
            End Get
            Set
                Me("PrintPagesOptionAvailable") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property CompanyOptionEnforceCtrlP() As Boolean
            Get
                Return CType(Me("CompanyOptionEnforceCtrlP"),Boolean)
            End Get
            Set
                Me("CompanyOptionEnforceCtrlP") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property TreatAllMessagesAsReadOnly() As Boolean
            Get
                Return CType(Me("TreatAllMessagesAsReadOnly"),Boolean)
            End Get
            Set
                Me("TreatAllMessagesAsReadOnly") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property CompanyOptionEnforceTreatAllMessagesAsReadOnly() As Boolean
            Get
                Return CType(Me("CompanyOptionEnforceTreatAllMessagesAsReadOnly"),Boolean)
            End Get
            Set
                Me("CompanyOptionEnforceTreatAllMessagesAsReadOnly") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property TreatAllMessagesAsReadOnlyDuringEvaluation() As Boolean
            Get
                Return CType(Me("TreatAllMessagesAsReadOnlyDuringEvaluation"),Boolean)
            End Get
            Set
                Me("TreatAllMessagesAsReadOnlyDuringEvaluation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property TreatAllMessagesOptionHasBeenChanged() As Boolean
            Get
                Return CType(Me("TreatAllMessagesOptionHasBeenChanged"),Boolean)
            End Get
            Set
                Me("TreatAllMessagesOptionHasBeenChanged") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property CalculateSavings() As Boolean
            Get
                Return CType(Me("CalculateSavings"),Boolean)
            End Get
            Set
                Me("CalculateSavings") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property KeepUnReadAfterPrintOnArrival() As Boolean
            Get
                Return CType(Me("KeepUnReadAfterPrintOnArrival"),Boolean)
            End Get
            Set
                Me("KeepUnReadAfterPrintOnArrival") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.PrintJust1.My.MySettings
            Get
                Return Global.PrintJust1.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
