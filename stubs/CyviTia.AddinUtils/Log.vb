' Stand-in for the maker's shared add-in library CyviTia.AddinUtils (Log): the add-in's log file
' in AppDataFolderPath. Lines are collected in memory and appended to the file by WriteToFile
' (also by Error); NewMethod/EndMethod indent the lines recorded in between.

Namespace CyviTia.AddinUtils

    Public NotInheritable Class Log

        Private Sub New()
        End Sub

        Private Shared ReadOnly Lines As New System.Text.StringBuilder
        Private Shared ReadOnly Methods As New Stack(Of String)
        Private Shared ReadOnly Lock As New Object
        Private Shared FileStarted As Boolean

        ''' <summary>The log file's name: the product name followed by "Log.txt".</summary>
        Public Shared ReadOnly Property FileName As String
            Get
                Return Info.ProductName & "Log.txt"
            End Get
        End Property

        Public Shared ReadOnly Property FilePath As String
            Get
                Return IO.Path.Combine(Info.AppDataFolderPath, FileName)
            End Get
        End Property

        ''' <summary>Begins a new log file for this session (called by AddinUtils.Init).</summary>
        Friend Shared Sub StartFile()
            SyncLock Lock
                IO.File.WriteAllText(FilePath, String.Format("{0} log started {1:yyyy-MM-dd HH:mm:ss}{2}", Info.ProductName, Date.Now, Environment.NewLine))
                FileStarted = True
            End SyncLock
            Try
                List(Info.EnvironmentSummary)
            Catch ex As Exception
                Record("Environment details not available: " & ex.Message)
            End Try
            WriteToFile()
        End Sub

        Private Shared Function Indent() As String
            Return New String(" "c, 2 * Methods.Count)
        End Function

        Private Shared Sub AddLine(ByVal text As String)
            SyncLock Lock
                Lines.AppendLine(text)
            End SyncLock
        End Sub

        ''' <summary>Records a line with the time.</summary>
        Public Shared Sub Record(ByVal text As String)
            AddLine(Date.Now.ToString("HH:mm:ss.fff") & " " & Indent() & text)
        End Sub

        ''' <summary>Records a line with a blank line before and after it.</summary>
        Public Shared Sub RecordAsSeparateParagraph(ByVal text As String)
            BlankLine()
            Record(text)
            BlankLine()
        End Sub

        ''' <summary>Records a line of a list (settings and the like), without the time.</summary>
        Public Shared Sub List(ByVal text As String)
            For Each line As String In text.TrimEnd.Split({vbCrLf, vbLf}, StringSplitOptions.None)
                AddLine(Indent() & line)
            Next
        End Sub

        Public Shared Sub BlankLine()
            AddLine(String.Empty)
        End Sub

        ''' <summary>Records the start of a method; the lines up to the matching EndMethod are indented.</summary>
        Public Shared Sub NewMethod(ByVal methodName As String)
            Record("Start " & methodName)
            SyncLock Lock
                Methods.Push(methodName)
            End SyncLock
        End Sub

        ''' <summary>Records the end of the method last started with NewMethod.</summary>
        Public Shared Sub EndMethod()
            Dim methodName As String = String.Empty
            SyncLock Lock
                If Methods.Count > 0 Then methodName = Methods.Pop()
            End SyncLock
            Record("End " & methodName)
        End Sub

        ''' <summary>Records an exception with where it happened and any details, then writes the log unless told not to.</summary>
        Public Shared Sub [Error](ByVal ex As Exception, Optional ByVal context As String = "", Optional ByVal details As String = "", Optional ByVal writeToFile As Boolean = True)
            Record("*** Error" & If(String.IsNullOrEmpty(context), "", " (" & context.Trim & ")") & ": " & ex.GetType.FullName & ": " & ex.Message)
            If Not String.IsNullOrEmpty(details) Then List("Details: " & details)
            Dim inner As Exception = ex.InnerException
            While inner IsNot Nothing
                List("Inner: " & inner.GetType.FullName & ": " & inner.Message)
                inner = inner.InnerException
            End While
            If ex.StackTrace IsNot Nothing Then List(ex.StackTrace)
            If writeToFile Then Log.WriteToFile()
        End Sub

        ''' <summary>Appends the lines recorded so far to the log file.</summary>
        Public Shared Sub WriteToFile()
            SyncLock Lock
                If Not FileStarted OrElse Lines.Length = 0 Then Exit Sub
                IO.File.AppendAllText(FilePath, Lines.ToString)
                Lines.Clear()
            End SyncLock
        End Sub

    End Class

End Namespace
