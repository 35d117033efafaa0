' Stand-in for Microsoft Word's object model (Microsoft.Office.Interop.Word): the Application that
' CreateObject("Word.Application") makes (found by its ProgId), with its Documents, the active
' document, the Selection, PrintOut of the active document and Quit. Word's clipboard for
' Range.Copy / Paste is one for the whole process, shared by every Application and document.
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Word

    <ComVisible(True), ProgId("Word.Application")>
    Public Class Application

        Private ReadOnly _documents As Documents
        Private _selection As Selection

        ''' <summary>What Range.Copy put on Word's clipboard; Paste inserts it.</summary>
        Friend Shared ClipboardText As String = String.Empty

        Public Sub New()
            _documents = New Documents(Me)
        End Sub

        Public Property Visible As Boolean

        Public ReadOnly Property Documents As Documents
            Get
                Return _documents
            End Get
        End Property

        ''' <summary>The document opened or added last that is still open.</summary>
        Friend ReadOnly Property ActiveDocument As Document
            Get
                If _documents.Last Is Nothing Then Throw New COMException("This command is not available because no document is open.")
                Return _documents.Last
            End Get
        End Property

        ''' <summary>The range last selected (Range.Select) in a document of this application.</summary>
        Public ReadOnly Property Selection As Selection
            Get
                If _selection Is Nothing OrElse _selection.Document.IsClosed Then
                    _selection = New Selection(ActiveDocument, 0, 0)
                End If
                Return _selection
            End Get
        End Property

        Friend Sub SetSelection(document As Document, start As Integer, [end] As Integer)
            _selection = New Selection(document, start, [end])
        End Sub

        ''' <summary>Prints the active document.</summary>
        Public Sub PrintOut(Optional Background As Object = Nothing)
            ActiveDocument.PrintOut(Background:=Background)
        End Sub

        ''' <summary>Closes every document and ends this Word.</summary>
        Public Sub Quit(Optional SaveChanges As Object = Nothing)
            For Each document As Document In _documents.ToList()
                document.Close(SaveChanges)
            Next
            _selection = Nothing
        End Sub

    End Class

    Public Class Documents

        Private ReadOnly _application As Application
        Private ReadOnly _list As New List(Of Document)

        Friend Sub New(application As Application)
            _application = application
        End Sub

        ''' <summary>A new empty document: one empty paragraph.</summary>
        Public Function Add() As Document
            Dim document As New Document(_application, String.Empty, "Document" & (_list.Count + 1).ToString())
            _list.Add(document)
            Return document
        End Function

        ''' <summary>
        ''' Opens a file as a document of its text: a .docx's paragraphs, any other file read as
        ''' text. The document's name is the file name.
        ''' </summary>
        Public Function Open(FileName As Object, Optional ConfirmConversions As Object = Nothing, Optional [ReadOnly] As Object = Nothing) As Document
            Dim path As String = CStr(FileName)
            If Not System.IO.File.Exists(path) Then Throw New COMException("Sorry, we couldn't find your file. (" & path & ")")
            Dim document As New Document(_application, DocumentFileText.Read(path), System.IO.Path.GetFileName(path))
            _list.Add(document)
            Return document
        End Function

        Friend Sub Append(document As Document)
            _list.Add(document)
        End Sub

        Friend Sub Remove(document As Document)
            _list.Remove(document)
        End Sub

        Friend ReadOnly Property Last As Document
            Get
                Return If(_list.Count = 0, Nothing, _list(_list.Count - 1))
            End Get
        End Property

        Friend Function ToList() As List(Of Document)
            Return New List(Of Document)(_list)
        End Function
    End Class

End Namespace
