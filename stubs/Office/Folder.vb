' Stand-in for Outlook's object model (Microsoft.Office.Interop.Outlook): MAPIFolder, Items and
' Selection. A folder is a subfolder of the profile folder holding one .eml per item; its items
' are read once and then kept in memory (the same objects each time), written back on Save.
Namespace Microsoft.Office.Interop.Outlook

    ' What a folder needs from each item kept in it (MailItem, ReportItem).
    Friend Interface IStoredItem
        Property FilePath As String
        Property Folder As MAPIFolder
        ReadOnly Property IsUnread As Boolean
        ReadOnly Property ListFrom As String
        ReadOnly Property ListSubject As String
        ReadOnly Property ListDate As Date
    End Interface

    Public Class MAPIFolder

        Private ReadOnly app As Application
        Private ReadOnly itemList As List(Of Object)
        Private ReadOnly folderItems As Items
        Friend ReadOnly Path As String
        ' Raised when an item is added, removed or changed, so the Explorer's list follows.
        Friend Event Changed()

        Friend Sub New(app As Application, name As String)
            Me.app = app
            Me.Name = name
            Path = System.IO.Path.Combine(app.ProfileFolder, name)
            System.IO.Directory.CreateDirectory(Path)
            itemList = New List(Of Object)
            For Each file In System.IO.Directory.GetFiles(Path, "*.eml").OrderBy(Function(f) f, StringComparer.Ordinal)
                Dim item = StoredItems.Load(app, file)
                DirectCast(item, IStoredItem).Folder = Me
                itemList.Add(item)
            Next
            folderItems = New Items(itemList, Me)
        End Sub

        Public ReadOnly Property Name As String

        ''' <summary>The folder's items: always the same live collection, whose ItemAdd fires for this folder.</summary>
        Public ReadOnly Property Items As Items
            Get
                Return folderItems
            End Get
        End Property

        Public ReadOnly Property DefaultItemType As OlItemType
            Get
                Return OlItemType.olMailItem
            End Get
        End Property

        ' Puts a saved item into this folder (its file already written here). ItemAdd comes later, from
        ' the message loop, as in Outlook; not at all for an item no longer here by then (deleted).
        Friend Sub AddItem(item As Object)
            itemList.Add(item)
            RaiseEvent Changed()
            app.PostEvent(Sub() If itemList.Contains(item) Then folderItems.RaiseItemAdd(item))
        End Sub

        Friend Sub RemoveItem(item As Object)
            itemList.Remove(item)
            RaiseEvent Changed()
        End Sub

        Friend Sub ItemChanged()
            RaiseEvent Changed()
        End Sub

        ' Send/Receive: a mail file from the Incoming folder arrives here, unread.
        Friend Sub Receive(incomingFile As String)
            Dim target = StoredItems.NewFileName(Path)
            System.IO.File.Move(incomingFile, target)
            Dim item = StoredItems.Load(app, target)
            Dim mail = TryCast(item, MailItem)
            If mail IsNot Nothing Then mail.MarkArrived()
            DirectCast(item, IStoredItem).Folder = Me
            AddItem(item)
        End Sub

        Friend ReadOnly Property ItemsSnapshot As Object()
            Get
                Return itemList.ToArray()
            End Get
        End Property

    End Class

    Public Class Items
        Inherits OutlookCollection(Of Object)

        Public Event ItemAdd(Item As Object)
        Private ReadOnly folder As MAPIFolder

        Friend Sub New(list As List(Of Object), folder As MAPIFolder)
            MyBase.New(list)
            Me.folder = folder
        End Sub

        ''' <summary>The items meeting a filter; only "[Unread]=True" / "[Unread]=False" is understood.</summary>
        Public Function Restrict(Filter As String) As Items
            Dim m = System.Text.RegularExpressions.Regex.Match(Filter, "^\s*\[Unread\]\s*=\s*(True|False)\s*$",
                                                                System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            If Not m.Success Then Throw New ArgumentException("Filter not understood: " & Filter, NameOf(Filter))
            Dim wanted = Boolean.Parse(m.Groups(1).Value)
            Return New Items(list.Where(Function(i) DirectCast(i, IStoredItem).IsUnread = wanted).ToList(), folder)
        End Function

        Friend Sub RaiseItemAdd(item As Object)
            RaiseEvent ItemAdd(item)
        End Sub

    End Class

    Public Class Selection
        Inherits OutlookCollection(Of Object)

        Friend Sub New(items As IEnumerable(Of Object))
            MyBase.New(items.ToList())
        End Sub

    End Class

    ''' <summary>Stand-in only: what Outlook's collections share: Count, a 1-based Item, For Each.</summary>
    Public MustInherit Class OutlookCollection(Of T)
        Implements IEnumerable

        Friend ReadOnly list As List(Of T)

        Friend Sub New(list As List(Of T))
            Me.list = list
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property

        ''' <summary>1-based, as Outlook's collections are.</summary>
        Default Public ReadOnly Property Item(Index As Object) As T
            Get
                Return list(CInt(Index) - 1)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return list.ToArray().GetEnumerator()
        End Function

    End Class

End Namespace
