''' <summary>
''' Item events of the Inbox: a mail arriving there is printed on arrival.
''' </summary>
Public Class InboxItemsEventsClass
    Inherits AddinExpress.MSO.ADXOutlookItemsEvents

    Public Sub New(ByVal ADXModule As AddinExpress.MSO.ADXAddinModule)
        MyBase.New(ADXModule)
    End Sub

    Public Overrides Sub ProcessItemAdd(ByVal Item As Object)
        PrintOnArrival(Item)
    End Sub

End Class
