' Stand-in for Microsoft Word's object model (Microsoft.Office.Interop.Word): Sections, Section,
' HeadersFooters and HeaderFooter. A document is one section; a footer is text of its own.
Namespace Microsoft.Office.Interop.Word

    Public Class Sections
        Private ReadOnly _section As Section

        Friend Sub New(document As Document)
            _section = New Section(document)
        End Sub

        Default Public ReadOnly Property Item(Index As Integer) As Section
            Get
                ' A document has one section here; Word documents can have several.
                If Index <> 1 Then Throw New System.Runtime.InteropServices.COMException("The requested member of the collection does not exist.")
                Return _section
            End Get
        End Property
    End Class

    Public Class Section
        ''' <summary>
        ''' Only footers are kept here; Word's Section also has Headers, PageSetup and more.
        ''' </summary>
        Private ReadOnly _footers As HeadersFooters

        Friend Sub New(document As Document)
            _footers = New HeadersFooters(document)
        End Sub

        Public ReadOnly Property Footers As HeadersFooters
            Get
                Return _footers
            End Get
        End Property
    End Class

    Public Class HeadersFooters
        Private ReadOnly _document As Document
        Private ReadOnly _items As New Dictionary(Of WdHeaderFooterIndex, HeaderFooter)

        Friend Sub New(document As Document)
            _document = document
        End Sub

        Default Public ReadOnly Property Item(Index As WdHeaderFooterIndex) As HeaderFooter
            Get
                If Not _items.ContainsKey(Index) Then _items(Index) = New HeaderFooter(_document.Application)
                Return _items(Index)
            End Get
        End Property
    End Class

    Public Class HeaderFooter
        Private ReadOnly _text As Document
        Private _range As Range

        Friend Sub New(application As Application)
            _text = New Document(application, String.Empty, "Footer")
        End Sub

        ''' <summary>The whole footer (the same range object each time, so its formatting stays).</summary>
        Public ReadOnly Property Range As Range
            Get
                If _range Is Nothing Then _range = _text.Range()
                Return _range
            End Get
        End Property
    End Class

End Namespace
