' Stand-in for Add-in Express for Office (AddinExpress.MSO): ADXOutlookItemsEvents, the base of
' a class that gets the item events of one Outlook folder (ConnectTo a default folder; an item
' added there reaches ProcessItemAdd). An exception from it goes to the module's OnError.
Imports Outlook = Microsoft.Office.Interop.Outlook

Namespace AddinExpress.MSO

    Public MustInherit Class ADXOutlookItemsEvents
        Implements IDisposable

        Private ReadOnly addinModule As ADXAddinModule
        Private folderItems As Outlook.Items

        Protected Sub New(addin As ADXAddinModule)
            addinModule = addin
        End Sub

        ''' <summary>Connects to a default folder of the module's Outlook (the previous connection is removed).</summary>
        Public Sub ConnectTo(folder As ADXOlDefaultFolders, eventClassReleasesComObjects As Boolean)
            RemoveConnection()
            Dim app = DirectCast(addinModule.HostApplication, Outlook._Application)
            folderItems = app.GetNamespace("MAPI").GetDefaultFolder(CType(folder, Outlook.OlDefaultFolders)).Items
            AddHandler folderItems.ItemAdd, AddressOf ItemAdded
        End Sub

        Public Sub RemoveConnection()
            If folderItems Is Nothing Then Return
            RemoveHandler folderItems.ItemAdd, AddressOf ItemAdded
            folderItems = Nothing
        End Sub

        Private Sub ItemAdded(item As Object)
            addinModule.Guard(Sub() ProcessItemAdd(item))
        End Sub

        Public Overridable Sub ProcessItemAdd(item As Object)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            RemoveConnection()
        End Sub
    End Class

End Namespace
