''' <summary>
''' Item events of the Sent Items folder: a mail filed there after sending is printed on send.
''' </summary>
Public Class SentMailItemsEventsClass
    Inherits AddinExpress.MSO.ADXOutlookItemsEvents

    Public Sub New(ByVal ADXModule As AddinExpress.MSO.ADXAddinModule)
        MyBase.New(ADXModule)
    End Sub

    Public Overrides Sub ProcessItemAdd(ByVal Item As Object)
        ' The copies that clsMailMessage makes to print from a read-only folder land here too.
        If clsMailMessage.PrintCopies.Contains(Item) Then Exit Sub
        PrintOnSend(Item)
    End Sub

End Class
