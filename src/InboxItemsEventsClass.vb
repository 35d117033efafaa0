''' <summary>
''' Item events of the Inbox: a mail arriving there is printed on arrival.
''' </summary>
Public Class InboxItemsEventsClass
    Inherits AddinExpress.MSO.ADXOutlookItemsEvents

    Public Sub New(ByVal ADXModule As AddinExpress.MSO.ADXAddinModule)
        MyBase.New(ADXModule)
    End Sub

    ' Mails arriving together: printing one lets Outlook's events run (DoEvents), so the next
    ' one's ItemAdd can come before it is done. They are printed one after the other.
    Private ReadOnly arrivals As New Queue(Of Object)

    Public Overrides Sub ProcessItemAdd(ByVal Item As Object)
        ' The copies that clsMailMessage makes to print from a read-only folder land here too.
        If clsMailMessage.PrintCopies.Contains(Item) Then Exit Sub
        arrivals.Enqueue(Item)
        If arrivals.Count > 1 Then Exit Sub
        While arrivals.Count > 0
            PrintOnArrival(arrivals.Peek())
            arrivals.Dequeue()
        End While
    End Sub

End Class
