' Stand-in for Syncfusion's PDF viewer (Syncfusion.Windows.Forms.PdfViewer.PdfViewerControl): Load
' takes a PDF file and PrintDocument prints it on the current default printer. No PDF renderer is
' rebuilt: the print is plain pages naming the file and giving its text as `pdftotext` reads it
' (each PDF page starting a new page), or the name alone when the text can't be read.
Imports System.Drawing.Printing
Imports StandIn.Printing

Namespace Syncfusion.Windows.Forms.PdfViewer

    Public Class PdfViewerControl
        Inherits Control

        Private _filePath As String

        Public Sub Load(filePath As String)
            If Not System.IO.File.Exists(filePath) Then Throw New System.IO.FileNotFoundException("The PDF file was not found.", filePath)
            _filePath = filePath
        End Sub

        Public ReadOnly Property PrintDocument As PrintDocument
            Get
                If _filePath Is Nothing Then Return Nothing
                Dim pages As New List(Of List(Of TextLine))
                Dim pdfPages As String() = PdfText(_filePath).Split(ChrW(12))
                For i As Integer = 0 To pdfPages.Length - 1
                    If i = pdfPages.Length - 1 AndAlso i > 0 AndAlso pdfPages(i).Trim().Length = 0 Then Exit For
                    Dim text As String = If(i = 0, System.IO.Path.GetFileName(_filePath) & vbLf & vbLf, String.Empty) & pdfPages(i)
                    pages.AddRange(PlainTextPrinting.PagesOf(text))
                Next
                Return PlainTextPrinting.CreatePrintDocument(System.IO.Path.GetFileName(_filePath), pages, PlainTextPrinting.DefaultMargin, PlainTextPrinting.DefaultMargin)
            End Get
        End Property

        Private Shared Function PdfText(filePath As String) As String
            Try
                Dim start As New ProcessStartInfo("pdftotext", "-layout """ & filePath.Replace("""", "\""") & """ -") With {
                    .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True, .CreateNoWindow = True}
                Using process As Process = Process.Start(start)
                    Dim text As String = process.StandardOutput.ReadToEnd()
                    process.WaitForExit()
                    Return If(process.ExitCode = 0, text, String.Empty)
                End Using
            Catch ex As System.ComponentModel.Win32Exception
                Return String.Empty
            End Try
        End Function
    End Class

End Namespace
