' Stand-in for Microsoft Word's object model (Microsoft.Office.Interop.Word): Range (a stretch of
' a document's text from Start to End, kept on its text as the document is edited), Selection,
' Paragraphs/Paragraph, Font, ParagraphFormat, Borders/Border and Fields/Field. Character and
' paragraph formatting is kept on the range object it was set on; the printed page uses one font.
Imports StandIn.Printing

Namespace Microsoft.Office.Interop.Word

    Public Class Range

        Private ReadOnly _document As Document
        Private _font As Font
        Private _paragraphFormat As ParagraphFormat
        Private _fields As Fields

        Public Property Start As Integer
        Public Property [End] As Integer

        Friend Sub New(document As Document, start As Integer, [end] As Integer)
            _document = document
            Me.Start = start
            Me.End = [end]
            document.Track(Me)
        End Sub

        Friend ReadOnly Property Document As Document
            Get
                Return _document
            End Get
        End Property

        ''' <summary>
        ''' The text of the range. Setting it replaces the range's text and the range then covers
        ''' the new text; the document's last paragraph mark stays.
        ''' </summary>
        Public Overridable Property Text As String
            Get
                Return _document.Text.Substring(Start, [End] - Start)
            End Get
            Set(value As String)
                ReplaceText(If(value, String.Empty))
            End Set
        End Property

        Friend Sub ReplaceText(value As String)
            Dim first As Integer = Start
            Dim last As Integer = [End]
            If last = _document.Length AndAlso last > first AndAlso Not value.EndsWith(vbCr) Then last -= 1
            _document.Replace(first, last, value)
            Start = first
            [End] = first + value.Replace(vbCrLf, vbCr).Length
        End Sub

        ''' <summary>
        ''' Word's edit rule: positions before the edit stay, positions after it move with it,
        ''' positions inside replaced text go to the end of the new text; text inserted where a
        ''' range starts moves its start, text inserted where it ends does not widen it.
        ''' </summary>
        Friend Sub MoveForEdit(editStart As Integer, editEnd As Integer, newLength As Integer, shift As Integer)
            Dim insertion As Boolean = editStart = editEnd
            If Start > editStart OrElse (Start = editStart AndAlso insertion) Then
                Start = If(Start >= editEnd, Start + shift, editStart + newLength)
            End If
            If [End] > editStart Then
                [End] = If([End] >= editEnd, [End] + shift, editStart + newLength)
            End If
            If [End] < Start Then [End] = Start
        End Sub

        Public ReadOnly Property Paragraphs As Paragraphs
            Get
                Return New Paragraphs(_document, Start, [End])
            End Get
        End Property

        Public ReadOnly Property Font As Font
            Get
                If _font Is Nothing Then _font = New Font
                Return _font
            End Get
        End Property

        Public ReadOnly Property ParagraphFormat As ParagraphFormat
            Get
                If _paragraphFormat Is Nothing Then _paragraphFormat = New ParagraphFormat
                Return _paragraphFormat
            End Get
        End Property

        Public ReadOnly Property Fields As Fields
            Get
                If _fields Is Nothing Then _fields = New Fields
                Return _fields
            End Get
        End Property

        ''' <summary>Makes this range the Selection of its document's Word.</summary>
        Public Sub [Select]()
            _document.Application.SetSelection(_document, Start, [End])
        End Sub

        ''' <summary>Puts the range's text on Word's clipboard.</summary>
        Public Sub Copy()
            Application.ClipboardText = Text
        End Sub

        ''' <summary>Replaces the range with what is on Word's clipboard; the range then covers it.</summary>
        Public Sub Paste()
            ReplaceText(Application.ClipboardText)
        End Sub

        ''' <summary>Adds a paragraph mark after the range, which then includes it.</summary>
        Public Sub InsertParagraphAfter()
            Dim first As Integer = Start
            Dim last As Integer = [End]
            _document.Replace(last, last, vbCr)
            Start = first
            [End] = last + 1
        End Sub

        ''' <summary>
        ''' wdStatisticPages: the pages the range is printed on. wdStatisticCharacters: its
        ''' characters without spaces, as Word counts them (no white space, no paragraph marks).
        ''' </summary>
        Public Function ComputeStatistics(Statistic As WdStatistic) As Integer
            Select Case Statistic
                Case WdStatistic.wdStatisticPages
                    If [End] <= Start Then Return 0
                    Return _document.PageOf([End] - 1) - _document.PageOf(Start) + 1
                Case WdStatistic.wdStatisticCharacters
                    Dim count As Integer = 0
                    For Each c As Char In Text
                        If Not Char.IsWhiteSpace(c) AndAlso Not Char.IsControl(c) Then count += 1
                    Next
                    Return count
                Case Else
                    Throw New ArgumentException("Statistic")
            End Select
        End Function

    End Class

    ''' <summary>The range selected in a Word window.</summary>
    Public Class Selection
        Inherits Range

        Friend Sub New(document As Document, start As Integer, [end] As Integer)
            MyBase.New(document, start, [end])
        End Sub
    End Class

    Public Class Paragraphs
        Implements IEnumerable

        Private ReadOnly _document As Document
        Private ReadOnly _start As Integer
        Private ReadOnly _end As Integer

        Friend Sub New(document As Document, start As Integer, [end] As Integer)
            _document = document
            _start = start
            _end = [end]
        End Sub

        ''' <summary>A new empty paragraph at the end of the document.</summary>
        Public Function Add() As Paragraph
            Dim position As Integer = _document.Length - 1
            _document.Replace(position, position, vbCr)
            Return New Paragraph(New Range(_document, position + 1, position + 2))
        End Function

        ''' <summary>The paragraphs (each with its paragraph mark) that the range touches.</summary>
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim found As New List(Of Paragraph)
            Dim text As String = _document.Text
            Dim paragraphStart As Integer = 0
            For i As Integer = 0 To text.Length - 1
                If text(i) = vbCr(0) Then
                    If i >= _start AndAlso paragraphStart < Math.Max(_end, _start + 1) Then
                        found.Add(New Paragraph(New Range(_document, paragraphStart, i + 1)))
                    End If
                    paragraphStart = i + 1
                End If
            Next
            Return found.GetEnumerator()
        End Function
    End Class

    Public Class Paragraph
        Private ReadOnly _range As Range

        Friend Sub New(range As Range)
            _range = range
        End Sub

        Public ReadOnly Property Range As Range
            Get
                Return _range
            End Get
        End Property

        Public ReadOnly Property Format As ParagraphFormat
            Get
                Return _range.ParagraphFormat
            End Get
        End Property

        Public Property LineSpacingRule As WdLineSpacing
            Get
                Return Format.LineSpacingRule
            End Get
            Set(value As WdLineSpacing)
                Format.LineSpacingRule = value
            End Set
        End Property

        Public Property SpaceAfter As Single
            Get
                Return Format.SpaceAfter
            End Get
            Set(value As Single)
                Format.SpaceAfter = value
            End Set
        End Property
    End Class

    Public Class Font
        Public Property Size As Single = PlainTextPrinting.FontSize
        ''' <summary>As in Word: True is -1.</summary>
        Public Property Bold As Integer
    End Class

    Public Class ParagraphFormat
        Private ReadOnly _borders As New Borders

        Public Property Alignment As WdParagraphAlignment
        Public Property LineSpacingRule As WdLineSpacing
        Public Property SpaceAfter As Single
        Friend Property SpaceBefore As Single

        Public ReadOnly Property Borders As Borders
            Get
                Return _borders
            End Get
        End Property

        ''' <summary>Removes the space before the paragraph.</summary>
        Public Sub CloseUp()
            SpaceBefore = 0
        End Sub
    End Class

    Public Class Borders
        Private ReadOnly _borders As New Dictionary(Of WdBorderType, Border)

        Default Public ReadOnly Property Item(Index As WdBorderType) As Border
            Get
                If Not _borders.ContainsKey(Index) Then _borders(Index) = New Border
                Return _borders(Index)
            End Get
        End Property
    End Class

    Public Class Border
        Public Property LineStyle As WdLineStyle
        Public Property LineWidth As WdLineWidth
    End Class

    Public Class Fields
        Private ReadOnly _list As New List(Of Field)

        ''' <summary>Adds a field (such as a page number) at the range.</summary>
        Public Function Add(Range As Range, Optional Type As Object = Nothing, Optional Text As Object = Nothing, Optional PreserveFormatting As Object = Nothing) As Field
            Dim field As New Field(Range, CType(If(Type, 0), WdFieldType), CStr(If(Text, String.Empty)))
            _list.Add(field)
            Return field
        End Function
    End Class

    Public Class Field
        Friend Sub New(range As Range, type As WdFieldType, code As String)
            Me.Result = range
            Me.Type = type
            Me.Code = code
        End Sub
        Friend ReadOnly Property Result As Range
        Friend ReadOnly Property Type As WdFieldType
        Friend ReadOnly Property Code As String
    End Class

End Namespace
