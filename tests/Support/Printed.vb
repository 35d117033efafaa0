Imports System.IO
Imports System.Threading

''' <summary>
''' The PDFs that the CUPS cups-pdf printers write under ~/PDF: what a test printed, read back
''' with pdftotext and pdfinfo.
''' </summary>
Public Class Printed
    Private ReadOnly before As HashSet(Of String)

    ''' <summary>cups-pdf's folder: PDF in the home directory that the system gives the user.</summary>
    Public Shared ReadOnly Property Folder As String
        Get
            Dim entry = System.IO.File.ReadAllLines("/etc/passwd").Select(Function(l) l.Split(":"c)).First(Function(f) f(0) = Environment.UserName)
            Return Path.Combine(entry(5), "PDF")
        End Get
    End Property

    Public Sub New()
        before = New HashSet(Of String)(If(Directory.Exists(Folder), Directory.GetFiles(Folder, "*.pdf"), Array.Empty(Of String)()))
    End Sub

    ''' <summary>
    ''' The complete PDFs written since this was made whose text holds <paramref name="marker"/>
    ''' (a test's own subject, as other runs may print at the same time), oldest first, once
    ''' <paramref name="count"/> of them are there or the time is up.
    ''' </summary>
    Public Function WaitFor(marker As String, Optional count As Integer = 1, Optional seconds As Integer = 40) As List(Of String)
        Dim found As New List(Of String)
        Ui.PumpUntil(Function()
                         found = NewFiles(marker)
                         Return found.Count >= count
                     End Function, seconds)
        Return found
    End Function

    ''' <summary>The complete PDFs written since this was made whose text holds <paramref name="marker"/>.</summary>
    Public Function NewFiles(marker As String) As List(Of String)
        If Not Directory.Exists(Folder) Then Return New List(Of String)
        Return Directory.GetFiles(Folder, "*.pdf").Where(Function(f) Not before.Contains(f) AndAlso Complete(f) AndAlso Text(f).Contains(marker)).
            OrderBy(Function(f) File.GetLastWriteTime(f)).ToList()
    End Function

    ''' <summary>Nothing holding <paramref name="marker"/> is printed: the add-in has had its turn and CUPS has no job left.</summary>
    Public Function NothingPrinted(marker As String) As Boolean
        Ui.Pump(2000)
        Ui.PumpUntil(Function() Tool("lpstat", "-o").Trim() = "", 40)
        Return NewFiles(marker).Count = 0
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
