Imports System.IO
Imports System.Threading

''' <summary>
''' The PDFs that the CUPS cups-pdf printers write under ~/PDF: what a test printed, read back
''' with pdftotext and pdfinfo.
''' </summary>
Public Class Printed
    Private ReadOnly since As DateTime
    Private ReadOnly before As HashSet(Of String)

    Public Shared ReadOnly Property Folder As String
        Get
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        End Get
    End Property

    Public Sub New()
        since = DateTime.Now
        before = New HashSet(Of String)(If(Directory.Exists(Folder), Directory.GetFiles(Folder, "*.pdf"), Array.Empty(Of String)()))
    End Sub

    ''' <summary>The PDFs written since this was made, oldest first, once <paramref name="count"/> of them are complete.</summary>
    Public Function WaitFor(count As Integer, Optional seconds As Integer = 40) As List(Of String)
        Dim found As New List(Of String)
        Ui.PumpUntil(Function()
                         found = NewFiles()
                         Return found.Count >= count AndAlso found.All(AddressOf Complete)
                     End Function, seconds)
        Return found
    End Function

    ''' <summary>The PDFs written since this was made, after waiting a little for stragglers.</summary>
    Public Function NewFiles(Optional settle As Boolean = False) As List(Of String)
        If settle Then Ui.Pump(3000)
        If Not Directory.Exists(Folder) Then Return New List(Of String)
        Return Directory.GetFiles(Folder, "*.pdf").Where(Function(f) Not before.Contains(f)).
            OrderBy(Function(f) File.GetLastWriteTime(f)).ToList()
    End Function

    Private Shared Function Complete(pdf As String) As Boolean
        Try
            Return File.ReadAllText(pdf).TrimEnd().EndsWith("%%EOF")
        Catch ex As IOException
            Return False
        End Try
    End Function

    Public Shared Function Text(pdf As String) As String
        Return Tool("pdftotext", "-layout """ & pdf & """ -")
    End Function

    Public Shared Function Pages(pdf As String) As Integer
        Dim info = Tool("pdfinfo", """" & pdf & """")
        Dim line = info.Split(ControlChars.Lf).First(Function(l) l.StartsWith("Pages:"))
        Return CInt(line.Substring(6).Trim())
    End Function

    Private Shared Function Tool(name As String, args As String) As String
        Dim psi As New ProcessStartInfo(name, args) With {.RedirectStandardOutput = True, .UseShellExecute = False}
        Using p = Process.Start(psi)
            Dim output = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output
        End Using
    End Function
End Class
