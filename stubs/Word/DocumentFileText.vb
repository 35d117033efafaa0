' Stand-in for Microsoft Word's object model (Microsoft.Office.Interop.Word): what Documents.Open
' reads from a file. A .docx gives its paragraphs' text (tabs and line breaks kept); any other
' file is read as text.
Imports System.IO
Imports System.IO.Compression
Imports System.Xml.Linq

Namespace Microsoft.Office.Interop.Word

    Friend NotInheritable Class DocumentFileText
        Private Shared ReadOnly W As XNamespace = "http://schemas.openxmlformats.org/wordprocessingml/2006/main"

        Public Shared Function Read(path As String) As String
            ' Non-.docx files are read as raw text; Word would convert .doc or .rtf.
            If Not path.EndsWith(".docx", StringComparison.OrdinalIgnoreCase) Then Return File.ReadAllText(path)
            Using archive As ZipArchive = ZipFile.OpenRead(path)
                Dim entry As ZipArchiveEntry = archive.GetEntry("word/document.xml")
                If entry Is Nothing Then Return String.Empty
                Dim xml As XDocument
                Using stream As Stream = entry.Open()
                    xml = XDocument.Load(stream)
                End Using
                Dim text As New System.Text.StringBuilder
                For Each paragraph As XElement In xml.Descendants(W + "p")
                    For Each part As XElement In paragraph.Descendants()
                        If part.Name = W + "t" Then
                            text.Append(part.Value)
                        ElseIf part.Name = W + "tab" Then
                            text.Append(vbTab)
                        ElseIf part.Name = W + "br" Then
                            ' Word gives a manual line break as Chr(11), not vbCr.
                            text.Append(vbCr)
                        End If
                    Next
                    text.Append(vbCr)
                Next
                Return text.ToString()
            End Using
        End Function
    End Class

End Namespace
