' Stand-in for Add-in Express for Office (AddinExpress.MSO): ADXOutlookAppEvents, the designer
' component through which an add-in module gets Outlook's application, Explorer and Inspector
' events. The module (ADXAddinModule) raises them as the Outlook stand-in raises its own.
Imports System.ComponentModel

Namespace AddinExpress.MSO

    ''' <summary>
    ''' Holds an add-in's Outlook application, Explorer and Inspector events. Each fires only when
    ''' ADXAddinModule calls the matching Friend Raise method, with this component as sender.
    ''' ItemContextMenuDisplay has no such method, and VB lets only this class raise it, so it never
    ''' fires here.
    ''' </summary>
    Public Class ADXOutlookAppEvents
        Inherits ADXComponent

        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub

        Public Event Startup(sender As Object, e As EventArgs)
        Public Event Quit(sender As Object, e As EventArgs)
        Public Event NewMail(sender As Object, e As EventArgs)
        Public Event ItemSend(sender As Object, e As ADXOlItemSendEventArgs)
        Public Event ExplorerActivate(sender As Object, explorer As Object)
        Public Event ExplorerFolderSwitch(sender As Object, explorer As Object)
        Public Event ExplorerClose(sender As Object, explorer As Object)
        Public Event InspectorActivate(sender As Object, inspector As Object, folderName As String)
        Public Event InspectorDeactivate(sender As Object, inspector As Object, folderName As String)
        Public Event InspectorClose(sender As Object, inspector As Object, folderName As String)
        ''' <summary>Outlook 2003-2007 command-bar context menus only: Outlook 16 never raises it.</summary>
        Public Event ItemContextMenuDisplay(sender As Object, commandBar As Object, target As Object)

        Friend Sub RaiseStartup()
            RaiseEvent Startup(Me, EventArgs.Empty)
        End Sub
        Friend Sub RaiseQuit()
            RaiseEvent Quit(Me, EventArgs.Empty)
        End Sub
        Friend Sub RaiseNewMail()
            RaiseEvent NewMail(Me, EventArgs.Empty)
        End Sub
        Friend Sub RaiseItemSend(e As ADXOlItemSendEventArgs)
            RaiseEvent ItemSend(Me, e)
        End Sub
        Friend Sub RaiseExplorerActivate(explorer As Object)
            RaiseEvent ExplorerActivate(Me, explorer)
        End Sub
        Friend Sub RaiseExplorerFolderSwitch(explorer As Object)
            RaiseEvent ExplorerFolderSwitch(Me, explorer)
        End Sub
        Friend Sub RaiseExplorerClose(explorer As Object)
            RaiseEvent ExplorerClose(Me, explorer)
        End Sub
        Friend Sub RaiseInspectorActivate(inspector As Object, folderName As String)
            RaiseEvent InspectorActivate(Me, inspector, folderName)
        End Sub
        Friend Sub RaiseInspectorDeactivate(inspector As Object, folderName As String)
            RaiseEvent InspectorDeactivate(Me, inspector, folderName)
        End Sub
        Friend Sub RaiseInspectorClose(inspector As Object, folderName As String)
            RaiseEvent InspectorClose(Me, inspector, folderName)
        End Sub
    End Class

End Namespace
