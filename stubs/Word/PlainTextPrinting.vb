' Not a stand-in itself: the page geometry and plain-text printing shared by the stand-ins for
' Word, Excel and Syncfusion's PdfViewerControl (this file is linked into each of their
' projects). A page is A4 in points; text is set in a monospaced 10-point font, 6 points a
' character and 12 points a line, so lines are wrapped at a fixed number of characters derived
' from the width between the margins, and a page holds a fixed number of lines. Printing draws
' exactly these lines on exactly these pages on the current default printer.
Imports System.Drawing.Printing

Namespace StandIn.Printing

    ''' <summary>One printed line: where it starts in the text it was cut from, and what it shows.</summary>
    Friend Class TextLine
        Public Start As Integer
        Public Text As String
        Public Sub New(start As Integer, text As String)
            Me.Start = start
            Me.Text = text
        End Sub
    End Class

    Friend NotInheritable Class PlainTextPrinting
        Public Const PageWidth As Single = 595.3F
        Public Const PageHeight As Single = 841.9F
        Public Const FontSize As Single = 10.0F
        Public Const CharacterWidth As Single = 6.0F
        Public Const LineHeight As Single = 12.0F
        Public Const TabWidth As Integer = 16
        Public Const DefaultMargin As Single = 72.0F

        Public Shared Function CharactersPerLine(leftMargin As Single, rightMargin As Single) As Integer
            Return Math.Max(1, CInt(Math.Floor((PageWidth - leftMargin - rightMargin) / CharacterWidth)))
        End Function

        Public Shared Function LinesPerPage(topMargin As Single, bottomMargin As Single) As Integer
            Return Math.Max(1, CInt(Math.Floor((PageHeight - topMargin - bottomMargin) / LineHeight)))
        End Function

        ''' <summary>
        ''' Cuts text into lines: a new line at each paragraph mark (vbCr, vbLf or vbCrLf), tabs
        ''' expanded to the next tab stop, long lines wrapped at the last space that fits (or cut
        ''' when a word is longer than a line). Each line keeps the offset where it starts.
        ''' </summary>
        Public Shared Function WrapText(text As String, charactersPerLine As Integer) As List(Of TextLine)
            Dim lines As New List(Of TextLine)
            Dim paragraphStart As Integer = 0
            Dim i As Integer = 0
            While i <= text.Length
                If i = text.Length OrElse text(i) = vbCr(0) OrElse text(i) = vbLf(0) Then
                    If i < text.Length OrElse paragraphStart < text.Length Then
                        WrapParagraph(text, paragraphStart, i, charactersPerLine, lines)
                    End If
                    If i < text.Length - 1 AndAlso text(i) = vbCr(0) AndAlso text(i + 1) = vbLf(0) Then i += 1
                    paragraphStart = i + 1
                End If
                i += 1
            End While
            Return lines
        End Function

        Private Shared Sub WrapParagraph(text As String, start As Integer, finish As Integer, charactersPerLine As Integer, lines As List(Of TextLine))
            Dim line As New System.Text.StringBuilder
            Dim lineStart As Integer = start
            Dim lastSpaceInLine As Integer = -1      ' index in line after the space
            Dim lastSpaceOffset As Integer = -1      ' text offset after the space
            Dim i As Integer = start
            While i < finish
                Dim c As Char = text(i)
                If c = vbTab(0) Then
                    Dim stopColumn As Integer = (line.Length \ TabWidth + 1) * TabWidth
                    If stopColumn > charactersPerLine Then stopColumn = charactersPerLine
                    line.Append(" "c, Math.Max(1, stopColumn - line.Length))
                ElseIf Char.IsControl(c) Then
                    ' cell and field marks take no room
                Else
                    line.Append(c)
                End If
                If c = " "c OrElse c = vbTab(0) Then
                    lastSpaceInLine = line.Length
                    lastSpaceOffset = i + 1
                End If
                If line.Length > charactersPerLine Then
                    If lastSpaceInLine > 0 Then
                        lines.Add(New TextLine(lineStart, line.ToString(0, lastSpaceInLine).TrimEnd()))
                        Dim rest As String = line.ToString(lastSpaceInLine, line.Length - lastSpaceInLine)
                        line.Clear()
                        line.Append(rest)
                        lineStart = lastSpaceOffset
                    Else
                        lines.Add(New TextLine(lineStart, line.ToString(0, charactersPerLine)))
                        Dim rest As String = line.ToString(charactersPerLine, line.Length - charactersPerLine)
                        line.Clear()
                        line.Append(rest)
                        lineStart = i + 1 - rest.Length
                    End If
                    lastSpaceInLine = -1
                    lastSpaceOffset = -1
                End If
                i += 1
            End While
            lines.Add(New TextLine(lineStart, line.ToString().TrimEnd()))
        End Sub

        ''' <summary>Groups lines into pages of a fixed number of lines; there is always at least one page.</summary>
        Public Shared Function Paginate(lines As List(Of TextLine), linesPerPage As Integer) As List(Of List(Of TextLine))
            Dim pages As New List(Of List(Of TextLine))
            For i As Integer = 0 To lines.Count - 1 Step linesPerPage
                pages.Add(lines.GetRange(i, Math.Min(linesPerPage, lines.Count - i)))
            Next
            If pages.Count = 0 Then pages.Add(New List(Of TextLine))
            Return pages
        End Function

        ''' <summary>Text lines wrapped and paginated with the default margins.</summary>
        Public Shared Function PagesOf(text As String) As List(Of List(Of TextLine))
            Return Paginate(WrapText(text, CharactersPerLine(DefaultMargin, DefaultMargin)), LinesPerPage(DefaultMargin, DefaultMargin))
        End Function

        ''' <summary>
        ''' The printer jobs go to: the current default printer at the time of printing (CUPS's
        ''' default, which `lpoptions -d` changes). Mono keeps the default it read first; reading
        ''' the installed printers makes it read the default again.
        ''' </summary>
        Public Shared Function CurrentDefaultPrinterName() As String
            If PrinterSettings.InstalledPrinters.Count = 0 Then Return New PrinterSettings().PrinterName
            Return New PrinterSettings().PrinterName
        End Function

        ''' <summary>A print document that draws the given pages, each line where the page geometry puts it.</summary>
        Public Shared Function CreatePrintDocument(documentName As String, pages As List(Of List(Of TextLine)), topMargin As Single, leftMargin As Single) As PrintDocument
            Dim printDocument As New PrintDocument()
            printDocument.DocumentName = documentName
            printDocument.PrintController = New StandardPrintController()
            printDocument.PrinterSettings.PrinterName = CurrentDefaultPrinterName()
            printDocument.DefaultPageSettings.PaperSize = New PaperSize("A4", 827, 1169)
            printDocument.DefaultPageSettings.Margins = New Margins(0, 0, 0, 0)
            printDocument.OriginAtMargins = False
            Dim pageIndex As Integer = 0
            Dim font As Font = Nothing
            AddHandler printDocument.BeginPrint, Sub(sender, e)
                                                      pageIndex = 0
                                                      font = New Font(FontFamily.GenericMonospace, FontSize, GraphicsUnit.World)
                                                  End Sub
            AddHandler printDocument.PrintPage, Sub(sender, e)
                                                     e.Graphics.PageUnit = GraphicsUnit.Point
                                                     Dim y As Single = topMargin
                                                     For Each line As TextLine In pages(pageIndex)
                                                         e.Graphics.DrawString(line.Text, font, Brushes.Black, leftMargin, y)
                                                         y += LineHeight
                                                     Next
                                                     pageIndex += 1
                                                     e.HasMorePages = pageIndex < pages.Count
                                                 End Sub
            AddHandler printDocument.EndPrint, Sub(sender, e)
                                                    If font IsNot Nothing Then font.Dispose()
                                                End Sub
            Return printDocument
        End Function

        Public Shared Sub Print(documentName As String, pages As List(Of List(Of TextLine)), topMargin As Single, leftMargin As Single)
            If pages.Count = 0 Then Exit Sub
            Using printDocument As PrintDocument = CreatePrintDocument(documentName, pages, topMargin, leftMargin)
                printDocument.Print()
            End Using
        End Sub
    End Class

End Namespace
