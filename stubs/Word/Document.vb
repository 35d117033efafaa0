' Stand-in for Microsoft Word's object model (Microsoft.Office.Interop.Word): a Document is text
' made of paragraphs, each ended by a paragraph mark (vbCr), the last mark never removed. Ranges
' are character positions in that text and follow it as it is edited, as Word's do. Pages come
' from a fixed page geometry (A4, a monospaced 10-point font, 12-point lines) and the margins in
' PageSetup: each paragraph is wrapped at the characters that fit between the left and right
' margins, and a page holds the lines that fit between the top and bottom margins. PrintOut
' prints these very pages (all, or a range such as "1-3") on the current default printer.
' Document.FromText is stand-in only: the Outlook stand-in uses it for Inspector.WordEditor.
Imports System.Runtime.InteropServices
Imports StandIn.Printing

Namespace Microsoft.Office.Interop.Word

    Public Class Document

        Private ReadOnly _application As Application
        Private ReadOnly _text As New System.Text.StringBuilder
        Private ReadOnly _trackedRanges As New List(Of WeakReference(Of Range))
        Private ReadOnly _tables As Tables
        Private ReadOnly _pageSetup As New PageSetup
        Private _sections As Sections

        Friend ReadOnly Property Name As String
        Friend Property IsClosed As Boolean

        Friend Sub New(application As Application, text As String, name As String)
            _application = application
            Me.Name = name
            _text.Append(NormaliseParagraphMarks(text))
            If _text.Length = 0 OrElse _text(_text.Length - 1) <> vbCr(0) Then _text.Append(vbCr)
            _tables = New Tables(Me)
        End Sub

        ''' <summary>
        ''' Stand-in only: a document holding the given text, one paragraph a line, in a Word of
        ''' its own (the way Outlook's mail editor is a Word document of its own).
        ''' </summary>
        Public Shared Function FromText(text As String) As Document
            Dim word As New Application()
            Dim document As New Document(word, If(text, String.Empty), "Message")
            word.Documents.Append(document)
            Return document
        End Function

        Private Shared Function NormaliseParagraphMarks(text As String) As String
            Return text.Replace(vbCrLf, vbCr).Replace(vbLf, vbCr)
        End Function

        Friend ReadOnly Property Application As Application
            Get
                Return _application
            End Get
        End Property

        Friend ReadOnly Property Text As String
            Get
                Return _text.ToString()
            End Get
        End Property

        Friend ReadOnly Property Length As Integer
            Get
                Return _text.Length
            End Get
        End Property

        ''' <summary>The range from Start to End; both default to the whole document.</summary>
        Public Function Range(Optional Start As Object = Nothing, Optional [End] As Object = Nothing) As Range
            Dim first As Integer = If(Start Is Nothing, 0, CInt(Start))
            Dim last As Integer = If([End] Is Nothing, _text.Length, CInt([End]))
            first = Math.Max(0, Math.Min(first, _text.Length))
            last = Math.Max(first, Math.Min(last, _text.Length))
            Return New Range(Me, first, last)
        End Function

        ''' <summary>The whole document, its last paragraph mark included.</summary>
        Public ReadOnly Property Content As Range
            Get
                Return Range()
            End Get
        End Property

        Public ReadOnly Property Paragraphs As Paragraphs
            Get
                Return New Paragraphs(Me, 0, _text.Length)
            End Get
        End Property

        Public ReadOnly Property Characters As Characters
            Get
                Return New Characters(Me, 0, _text.Length)
            End Get
        End Property

        Public ReadOnly Property Tables As Tables
            Get
                Return _tables
            End Get
        End Property

        Public ReadOnly Property Sections As Sections
            Get
                If _sections Is Nothing Then _sections = New Sections(Me)
                Return _sections
            End Get
        End Property

        Public ReadOnly Property PageSetup As PageSetup
            Get
                Return _pageSetup
            End Get
        End Property

        ''' <summary>
        ''' wdStatisticPages: the pages this document prints on. wdStatisticCharacters: its
        ''' characters without spaces (no paragraph marks, tabs or other white space). There are
        ''' no footnotes or endnotes, so IncludeFootnotesAndEndnotes changes nothing.
        ''' </summary>
        Public Function ComputeStatistics(Statistic As WdStatistic, Optional IncludeFootnotesAndEndnotes As Object = Nothing) As Integer
            Return Range().ComputeStatistics(Statistic)
        End Function

        ''' <summary>GoTo a page: a collapsed range at the start of page Count (the last page when there are fewer).</summary>
        Public Function [GoTo](Optional What As Object = Nothing, Optional Which As Object = Nothing, Optional Count As Object = Nothing, Optional Name As Object = Nothing) As Range
            If What IsNot Nothing AndAlso CInt(What) <> WdGoToItem.wdGoToPage Then
                Throw New COMException("The stand-in goes to pages only.")
            End If
            Dim pages As List(Of List(Of TextLine)) = LayOutPages()
            Dim pageNumber As Integer = If(Count Is Nothing, 1, CInt(Count))
            pageNumber = Math.Max(1, Math.Min(pageNumber, pages.Count))
            Dim start As Integer = If(pages(pageNumber - 1).Count = 0, 0, pages(pageNumber - 1)(0).Start)
            Return New Range(Me, start, start)
        End Function

        ''' <summary>
        ''' Prints the document's pages on the current default printer: all of them, or with
        ''' Range:=wdPrintRangeOfPages those that Pages names ("1-3", "2", "1,3,5-7").
        ''' </summary>
        Public Sub PrintOut(Optional Background As Object = Nothing, Optional Range As Object = Nothing, Optional Pages As Object = Nothing)
            Dim allPages As List(Of List(Of TextLine)) = LayOutPages()
            Dim chosen As New List(Of List(Of TextLine))
            If Range IsNot Nothing AndAlso CInt(Range) = WdPrintOutRange.wdPrintRangeOfPages Then
                For pageNumber As Integer = 1 To allPages.Count
                    If PageRangeIncludes(CStr(Pages), pageNumber) Then chosen.Add(allPages(pageNumber - 1))
                Next
            Else
                chosen.AddRange(allPages)
            End If
            PlainTextPrinting.Print(Name, chosen, _pageSetup.TopMargin, _pageSetup.LeftMargin)
        End Sub

        Private Shared Function PageRangeIncludes(pageRange As String, pageNumber As Integer) As Boolean
            For Each part As String In If(pageRange, String.Empty).Split(","c)
                Dim bounds As String() = part.Trim().Split("-"c)
                If bounds(0).Length = 0 AndAlso bounds.Length = 1 Then Continue For
                Dim first As Integer = If(bounds(0).Trim().Length = 0, 1, CInt(bounds(0)))
                Dim last As Integer = first
                If bounds.Length > 1 Then last = If(bounds(1).Trim().Length = 0, Integer.MaxValue, CInt(bounds(1)))
                If pageNumber >= first AndAlso pageNumber <= last Then Return True
            Next
            Return False
        End Function

        Public Sub Close(Optional SaveChanges As Object = Nothing)
            IsClosed = True
            _application.Documents.Remove(Me)
        End Sub

        ' ---- text, layout and ranges (stand-in internals) ----

        ''' <summary>The document's lines, wrapped between the margins, grouped into pages.</summary>
        Friend Function LayOutPages() As List(Of List(Of TextLine))
            Dim lines As List(Of TextLine) = PlainTextPrinting.WrapText(_text.ToString(),
                PlainTextPrinting.CharactersPerLine(_pageSetup.LeftMargin, _pageSetup.RightMargin))
            Return PlainTextPrinting.Paginate(lines, PlainTextPrinting.LinesPerPage(_pageSetup.TopMargin, _pageSetup.BottomMargin))
        End Function

        ''' <summary>The 1-based page on which the character at the given position is printed.</summary>
        Friend Function PageOf(position As Integer) As Integer
            Dim pages As List(Of List(Of TextLine)) = LayOutPages()
            For pageNumber As Integer = pages.Count To 1 Step -1
                If pages(pageNumber - 1).Count > 0 AndAlso pages(pageNumber - 1)(0).Start <= position Then Return pageNumber
            Next
            Return 1
        End Function

        Friend Sub Track(range As Range)
            _trackedRanges.Add(New WeakReference(Of Range)(range))
        End Sub

        ''' <summary>
        ''' Replaces the text from start to end and moves every range after it (and clips ranges
        ''' that reached into it), as Word keeps its ranges on the text they cover.
        ''' </summary>
        Friend Sub Replace(start As Integer, [end] As Integer, newText As String)
            newText = NormaliseParagraphMarks(newText)
            _text.Remove(start, [end] - start)
            _text.Insert(start, newText)
            Dim shift As Integer = newText.Length - ([end] - start)
            _trackedRanges.RemoveAll(Function(reference)
                                         Dim range As Range = Nothing
                                         If Not reference.TryGetTarget(range) Then Return True
                                         range.MoveForEdit(start, [end], newText.Length, shift)
                                         Return False
                                     End Function)
        End Sub

    End Class


    Public Class PageSetup
        Public Property TopMargin As Single = PlainTextPrinting.DefaultMargin
        Public Property BottomMargin As Single = PlainTextPrinting.DefaultMargin
        Public Property LeftMargin As Single = PlainTextPrinting.DefaultMargin
        Public Property RightMargin As Single = PlainTextPrinting.DefaultMargin
    End Class

    Public Class Characters
        Private ReadOnly _document As Document
        Private ReadOnly _start As Integer
        Private ReadOnly _end As Integer
        Friend Sub New(document As Document, start As Integer, [end] As Integer)
            _document = document
            _start = start
            _end = [end]
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return _end - _start
            End Get
        End Property
    End Class

End Namespace
