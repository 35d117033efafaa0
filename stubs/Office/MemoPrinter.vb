' Stand-in for Outlook's memo-style printing (MailItem.PrintOut): the user's name over a rule,
' the header fields, then the body, printed with System.Drawing on the current default printer.
Imports System.Drawing.Printing

Namespace Microsoft.Office.Interop.Outlook

    ''' <summary>
    ''' Prints a memo as one print job. The PrintPage handler draws the header only on its first
    ''' call, while bodyLines is still Nothing, and wraps the body there because wrapping needs that
    ''' page's Graphics. Every page then takes body lines from nextLine until the next would pass
    ''' the bottom margin, and HasMorePages asks for another page while lines remain.
    ''' </summary>
    Friend Module MemoPrinter

        Friend Sub Print(documentName As String, userName As String, header As List(Of KeyValuePair(Of String, String)), body As String)
            Dim bodyLines As List(Of String) = Nothing
            Dim nextLine = 0
            Using document As New PrintDocument(),
                  titleFont As New Font(FontFamily.GenericSansSerif, 14, FontStyle.Bold),
                  labelFont As New Font(FontFamily.GenericSansSerif, 10, FontStyle.Bold),
                  textFont As New Font(FontFamily.GenericSansSerif, 10)
                document.DocumentName = If(String.IsNullOrEmpty(documentName), "Untitled", documentName)
                document.PrinterSettings.PrinterName = CurrentDefaultPrinter()
                document.PrintController = New StandardPrintController()
                AddHandler document.PrintPage,
                    Sub(sender As Object, e As PrintPageEventArgs)
                        Dim g = e.Graphics
                        ' Measured and drawn in points: under Mono the printer's text is drawn in
                        ' points whatever the page unit, so other units measure it wrong.
                        g.PageUnit = GraphicsUnit.Point
                        Dim area As New RectangleF(e.MarginBounds.Left * 0.72F, e.MarginBounds.Top * 0.72F, e.MarginBounds.Width * 0.72F, e.MarginBounds.Height * 0.72F)
                        Dim lineHeight = textFont.GetHeight(g)
                        Dim y = area.Top
                        If bodyLines Is Nothing Then
                            ' First page: the memo header.
                            bodyLines = WrapLines(g, If(body, String.Empty), textFont, area.Width)
                            g.DrawString(userName, titleFont, Brushes.Black, area.Left, y)
                            y += titleFont.GetHeight(g) + 2
                            Using rule As New Pen(Color.Black, 3)
                                g.DrawLine(rule, area.Left, y, area.Right, y)
                            End Using
                            y += 8
                            Dim labelWidth = header.Max(Function(h) g.MeasureString(h.Key, labelFont).Width) + 10
                            For Each field In header
                                g.DrawString(field.Key, labelFont, Brushes.Black, area.Left, y)
                                For Each line In WrapLines(g, field.Value, textFont, area.Width - labelWidth)
                                    g.DrawString(line, textFont, Brushes.Black, area.Left + labelWidth, y)
                                    y += lineHeight
                                Next
                            Next
                            y += lineHeight
                        End If
                        While nextLine < bodyLines.Count AndAlso y + lineHeight <= area.Bottom
                            g.DrawString(bodyLines(nextLine), textFont, Brushes.Black, area.Left, y)
                            y += lineHeight
                            nextLine += 1
                        End While
                        e.HasMorePages = nextLine < bodyLines.Count
                    End Sub
                document.Print()
            End Using
        End Sub

        ' The text broken into lines that fit the width: at its line breaks, then between words
        ' (a word wider than the line is broken between characters). At least one line.
        Private Function WrapLines(g As Graphics, text As String, font As Font, width As Single) As List(Of String)
            Dim lines As New List(Of String)
            Dim fits = Function(candidate As String) g.MeasureString(candidate, font).Width <= width
            For Each paragraph In If(text, String.Empty).Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split(ChrW(10))
                Dim line = String.Empty
                For Each piece In paragraph.Split(" "c)
                    Dim candidate = If(line = String.Empty, piece, line & " " & piece)
                    If fits(candidate) Then
                        line = candidate
                        Continue For
                    End If
                    If line <> String.Empty Then lines.Add(line)
                    line = piece
                    While line.Length > 1 AndAlso Not fits(line)
                        Dim cut = line.Length - 1
                        While cut > 1 AndAlso Not fits(line.Substring(0, cut))
                            cut -= 1
                        End While
                        lines.Add(line.Substring(0, cut))
                        line = line.Substring(cut)
                    End While
                Next
                lines.Add(line)
            Next
            Return lines
        End Function

        ' CUPS's default printer now (it may have been changed with lpoptions -d since start-up).
        Friend Function CurrentDefaultPrinter() As String
            Try
                Dim info As New ProcessStartInfo("lpstat", "-d") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
                Using process = System.Diagnostics.Process.Start(info)
                    Dim output = process.StandardOutput.ReadToEnd()
                    process.WaitForExit()
                    Dim colon = output.LastIndexOf(":"c)
                    If output.StartsWith("system default destination", StringComparison.Ordinal) AndAlso colon > 0 Then Return output.Substring(colon + 1).Trim()
                End Using
            Catch ex As System.ComponentModel.Win32Exception
                ' No lpstat: not CUPS; the framework's default below.
            End Try
            Return New PrinterSettings().PrinterName
        End Function

    End Module

End Namespace
