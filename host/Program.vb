' The host example: does Outlook's part for the add-in. It makes the Outlook stand-in over a
' mail profile folder, creates PrintJust1.AddinModule, loads it through the Add-in Express
' stand-in and runs Outlook's main window (the Explorer) until it is closed.
' Like Outlook (an unmanaged program) with Add-in Express's loader, it runs the add-in in an
' application domain of its own that has no managed entry assembly, so that the add-in's
' My.Application.Info describes the add-in, not this program. Mono reads application settings
' only from the entry program's .config: the add-in's come from App.config here, as defaults.
' Usage: Host.exe <profileFolder>      e.g. mono host/bin/Debug/net48/Host.exe host/sample-profile
' App.config points the add-in's web-service setting at the stand-in service on 127.0.0.1.
Imports System.Configuration
Imports System.Reflection

Module Program

    <STAThread>
    Function Main(args As String()) As Integer
        If args.Length <> 1 Then
            Console.Error.WriteLine("Usage: Host.exe <profileFolder>")
            Return 2
        End If
        Dim addinDomain = AppDomain.CreateDomain("PrintJust1", Nothing, AppDomain.CurrentDomain.SetupInformation)
        addinDomain.SetData("ProfileFolder", IO.Path.GetFullPath(args(0)))
        addinDomain.DoCallBack(AddressOf RunOutlook)
        Return 0
    End Function

    Private Sub RunOutlook()
        Dim settings As ApplicationSettingsBase = Type.GetType("PrintJust1.My.MySettings, PrintJust1").GetProperty("Default", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(Nothing)
        For Each setting As SettingElement In CType(ConfigurationManager.GetSection("applicationSettings/PrintJust1.My.MySettings"), ClientSettingsSection).Settings
            settings.Properties(setting.Name).DefaultValue = setting.Value.ValueXml.InnerText
        Next
        Dim outlook As New Microsoft.Office.Interop.Outlook.Application(CStr(AppDomain.CurrentDomain.GetData("ProfileFolder")))
        Dim addin As New PrintJust1.AddinModule()
        addin.LoadInto(outlook)
        outlook.Start()
        ' No Explorer is left when the add-in quit Outlook during start-up.
        If outlook.ActiveExplorer IsNot Nothing Then System.Windows.Forms.Application.Run(outlook.ActiveExplorer.Form)
    End Sub

End Module
