''' <summary>
''' Item events of the Sent Items folder: a mail filed there after sending is printed on send.
''' </summary>
Public Class SentMailItemsEventsClass
    Inherits AddinExpress.MSO.ADXOutlookItemsEvents

    Public Sub New(ByVal ADXModule As AddinExpress.MSO.ADXAddinModule)
        MyBase.New(ADXModule)
    End Sub

    Public Overrides Sub ProcessItemAdd(ByVal Item As Object)
        ' The copy that clsMailMessage makes to print from a read-only folder lands here too.
        If oMailMessage IsNot Nothing AndAlso Item Is oMailMessage.DummyMailItem Then Exit Sub
        PrintOnSend(Item)
    End Sub

End Class
