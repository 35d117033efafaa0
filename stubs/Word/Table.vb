' Stand-in for Microsoft Word's object model (Microsoft.Office.Interop.Word): Tables, Table and
' Cell. A table sits in the document's text as one paragraph a row, its cells parted by tabs
' (printed at tab stops, so a two-column header table prints as captions and values).
Namespace Microsoft.Office.Interop.Word

    Public Class Tables
        Private ReadOnly _document As Document
        Private ReadOnly _list As New List(Of Table)

        Friend Sub New(document As Document)
            _document = document
        End Sub

        ''' <summary>A table of empty cells in place of the range, starting on a paragraph of its own.</summary>
        Public Function Add(Range As Range, NumRows As Integer, NumColumns As Integer, Optional DefaultTableBehavior As Object = Nothing, Optional AutoFitBehavior As Object = Nothing) As Table
            ' DefaultTableBehavior and AutoFitBehavior are ignored here; Word uses them for
            ' borders and column widths.
            Dim table As New Table(Range, NumRows, NumColumns)
            _list.Add(table)
            Return table
        End Function
    End Class

    Public Class Table
        Private ReadOnly _document As Document
        Private ReadOnly _span As Range
        Private ReadOnly _cells As String(,)

        Friend Sub New(place As Range, rows As Integer, columns As Integer)
            _document = place.Document
            ReDim _cells(rows - 1, columns - 1)
            For r As Integer = 0 To rows - 1
                For c As Integer = 0 To columns - 1
                    _cells(r, c) = String.Empty
                Next
            Next
            ' The document's last paragraph mark stays after the table.
            Dim last As Integer = Math.Min(place.End, _document.Length - 1)
            Dim start As Integer = Math.Min(place.Start, last)
            If start > 0 AndAlso _document.Text(start - 1) <> vbCr(0) Then
                _document.Replace(start, last, vbCr)
                start += 1
                last = start
            End If
            _span = New Range(_document, start, last)
            _span.ReplaceText(TableText())
        End Sub

        Friend ReadOnly Property Document As Document
            Get
                Return _document
            End Get
        End Property

        Public Function Cell(Row As Integer, Column As Integer) As Cell
            If Row < 1 OrElse Row > _cells.GetLength(0) OrElse Column < 1 OrElse Column > _cells.GetLength(1) Then
                Throw New System.Runtime.InteropServices.COMException("The requested member of the collection does not exist.")
            End If
            Return New Cell(Me, Row, Column)
        End Function

        Private Function TableText() As String
            Dim text As New System.Text.StringBuilder
            For r As Integer = 0 To _cells.GetLength(0) - 1
                For c As Integer = 0 To _cells.GetLength(1) - 1
                    If c > 0 Then text.Append(vbTab)
                    text.Append(_cells(r, c))
                Next
                ' Rows end with vbCr alone and cells are parted by tabs, whereas Word ends each
                ' cell and row with Chr(13) and Chr(7).
                text.Append(vbCr)
            Next
            Return text.ToString()
        End Function

        Friend Function CellText(row As Integer, column As Integer) As String
            Return _cells(row - 1, column - 1)
        End Function

        ''' <summary>Where the cell's text starts in the document.</summary>
        Friend Function CellStart(row As Integer, column As Integer) As Integer
            Dim position As Integer = _span.Start
            For r As Integer = 0 To row - 1
                For c As Integer = 0 To _cells.GetLength(1) - 1
                    If r = row - 1 AndAlso c = column - 1 Then Return position
                    position += _cells(r, c).Length + 1
                Next
            Next
            Return position
        End Function

        ''' <summary>A cell holds one line here: line breaks in its text become spaces.</summary>
        Friend Sub SetCellText(row As Integer, column As Integer, value As String)
            ' Tabs become spaces too, since tabs part the cells here; a Word cell keeps its tabs.
            _cells(row - 1, column - 1) = If(value, String.Empty).Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ").Replace(vbTab, " ")
            _span.ReplaceText(TableText())
        End Sub
    End Class

    Public Class Cell
        Private ReadOnly _table As Table
        Private ReadOnly _row As Integer
        Private ReadOnly _column As Integer

        Friend Sub New(table As Table, row As Integer, column As Integer)
            _table = table
            _row = row
            _column = column
        End Sub

        Public ReadOnly Property Range As Range
            Get
                Return New CellRange(_table, _row, _column)
            End Get
        End Property
    End Class

    ''' <summary>The text of one cell; setting it rewrites the cell.</summary>
    Friend Class CellRange
        Inherits Range

        Private ReadOnly _table As Table
        Private ReadOnly _row As Integer
        Private ReadOnly _column As Integer

        Friend Sub New(table As Table, row As Integer, column As Integer)
            MyBase.New(table.Document, table.CellStart(row, column), table.CellStart(row, column) + table.CellText(row, column).Length)
            _table = table
            _row = row
            _column = column
        End Sub

        Public Overrides Property Text As String
            Get
                ' Gives the cell's text alone; in Word, Cell.Range.Text ends with the end-of-cell
                ' mark, Chr(13) and Chr(7).
                Return _table.CellText(_row, _column)
            End Get
            Set(value As String)
                _table.SetCellText(_row, _column, value)
                Start = _table.CellStart(_row, _column)
                [End] = Start + _table.CellText(_row, _column).Length
            End Set
        End Property
    End Class

End Namespace
