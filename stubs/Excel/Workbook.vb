' Stand-in for Microsoft Excel's object model (Microsoft.Office.Interop.Excel): a Workbook holding
' the text of a file: an .xlsx's sheets one row a line, cells parted by tabs; any other file (a
' .csv) read as text. PrintOut prints that text on the current default printer.
Imports System.IO
Imports System.IO.Compression
Imports System.Xml.Linq
Imports StandIn.Printing

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>
    ''' Reads the file's whole text once when made, for PrintOut; unlike Excel, a file other than
    ''' .xlsx or .xlsm is read as plain text.
    ''' </summary>
    Public Class Workbook
        Private Shared ReadOnly S As XNamespace = "http://schemas.openxmlformats.org/spreadsheetml/2006/main"
        Private ReadOnly _path As String
        Private ReadOnly _text As String

        Friend Sub New(path As String)
            _path = path
            _text = If(path.EndsWith(".xlsx", StringComparison.OrdinalIgnoreCase) OrElse path.EndsWith(".xlsm", StringComparison.OrdinalIgnoreCase),
                       ReadSpreadsheet(path), File.ReadAllText(path))
        End Sub

        ''' <summary>
        ''' Takes none of Excel's optional arguments and prints plain text, without sheet
        ''' formatting.
        ''' </summary>
        Public Sub PrintOut()
            PlainTextPrinting.Print(Path.GetFileName(_path), PlainTextPrinting.PagesOf(_text), PlainTextPrinting.DefaultMargin, PlainTextPrinting.DefaultMargin)
        End Sub

        ''' <summary>
        ''' Ignores SaveChanges and closes nothing, unlike Excel, which closes the workbook.
        ''' </summary>
        Public Sub Close(Optional SaveChanges As Object = Nothing)
        End Sub

        Private Shared Function ReadSpreadsheet(path As String) As String
            Dim text As New System.Text.StringBuilder
            Using archive As ZipArchive = ZipFile.OpenRead(path)
                Dim sharedStrings As New List(Of String)
                Dim sharedEntry As ZipArchiveEntry = archive.GetEntry("xl/sharedStrings.xml")
                If sharedEntry IsNot Nothing Then
                    For Each item As XElement In LoadXml(sharedEntry).Root.Elements(S + "si")
                        sharedStrings.Add(String.Concat(item.Descendants(S + "t").Select(Function(t) t.Value)))
                    Next
                End If
                Dim sheets = archive.Entries.Where(Function(e) e.FullName.StartsWith("xl/worksheets/sheet") AndAlso e.FullName.EndsWith(".xml")).
                                             OrderBy(Function(e) e.FullName.Length).ThenBy(Function(e) e.FullName)
                For Each sheet As ZipArchiveEntry In sheets
                    For Each row As XElement In LoadXml(sheet).Descendants(S + "row")
                        Dim cells As New List(Of String)
                        For Each cell As XElement In row.Elements(S + "c")
                            Dim column As Integer = ColumnIndex(CStr(cell.Attribute("r")), cells.Count)
                            While cells.Count < column
                                cells.Add(String.Empty)
                            End While
                            ' The raw stored value is kept, unlike Excel, which shows it in the
                            ' cell's number format.
                            Dim value As String = CStr(cell.Element(S + "v"))
                            Select Case CStr(cell.Attribute("t"))
                                Case "s"
                                    value = sharedStrings(CInt(value))
                                Case "inlineStr"
                                    value = String.Concat(cell.Descendants(S + "t").Select(Function(t) t.Value))
                            End Select
                            cells.Add(If(value, String.Empty))
                        Next
                        text.Append(String.Join(vbTab, cells)).Append(vbCrLf)
                    Next
                    text.Append(vbCrLf)
                Next
            End Using
            Return text.ToString()
        End Function

        Private Shared Function LoadXml(entry As ZipArchiveEntry) As XDocument
            Using stream As Stream = entry.Open()
                Return XDocument.Load(stream)
            End Using
        End Function

        ''' <summary>The 0-based column of a cell reference such as "B3" (the next column when there is none).</summary>
        Private Shared Function ColumnIndex(reference As String, nextColumn As Integer) As Integer
            If String.IsNullOrEmpty(reference) Then Return nextColumn
            Dim column As Integer = 0
            For Each c As Char In reference.ToUpperInvariant()
                If c < "A"c OrElse c > "Z"c Then Exit For
                column = column * 26 + (AscW(c) - AscW("A"c) + 1)
            Next
            Return column - 1
        End Function
    End Class

End Namespace
