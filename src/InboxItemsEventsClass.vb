''' <summary>
''' Item events of the Inbox: a mail arriving there is printed on arrival.
''' </summary>
Public Class InboxItemsEventsClass
    Inherits AddinExpress.MSO.ADXOutlookItemsEvents

    Public Sub New(ByVal ADXModule As AddinExpress.MSO.ADXAddinModule)
        MyBase.New(ADXModule)
    End Sub

    Public Overrides Sub ProcessItemAdd(ByVal Item As Object)
        ' The copy that clsMailMessage makes to print from a read-only folder lands here too.
        If oMailMessage IsNot Nothing AndAlso Item Is oMailMessage.DummyMailItem Then Exit Sub
        PrintOnArrival(Item)
    End Sub

End Class
